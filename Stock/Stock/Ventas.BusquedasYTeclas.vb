Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LaMarvin.Windows.Forms

Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        moverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        moverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        moverLinea(sender, False)
    End Sub
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim Mensaje As Funcion.Funcion
        Dim pasamensaje As String
        Dim bs As System.Data.SqlClient.SqlDataReader
        pasamensaje = campo_para_busqueda
        Dim vent As New Buscar
        Mensaje = New Funcion.Funcion
        Campo_clave_tablas = " "
        vent.Text = nombre_tabla
        With vent
            bs = Mensaje.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, pasamensaje, nombre_tabla, EmpCodigo, 1)
            .cargar_datos(bs)
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                Dim b As parametros
                b = .ResultadoBusqueda
                Campo_clave_tablas = b.CodBuscar
            End If
            .Dispose()
        End With
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ds3 As DataSet
        If key = 13 Then
            TextBox3.Focus()
        End If
        If key = 42 Then
            ds3 = New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            TextBox2.DataBindings.Clear()
            ds3.Dispose()
            ds3.Clear()
            ds3 = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds3, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ds3 As DataSet
        If key = 13 Then
            TextBox9.Focus()
        End If
        If key = 42 Then
            ds3 = New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox3.DataBindings.Clear()
            ds3.Dispose()
            ds3.Clear()
            ds3 = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds3, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox5.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox6.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim ds3 As DataSet
        If key = 42 Then
            ds3 = New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()
            ds3.Dispose()
            ds3.Clear()
            ds3 = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds3, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If key = 13 Then
            TextBox7.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda2.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox7.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
                e.Handled = True
            End If
            e.Handled = True
        End If

        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda4.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda5.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub


    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda6.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub



    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox2.Focus()
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox7.Text = ""
                    Label29.Text = ""
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                    Else
                        TextBox7.Text = sentFuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If
                    saldocliente()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            TextBox3.Text = TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If TextBox3.Text = "CONTA" Then
                    numcompro = "FAC"
                Else
                    numcompro = TextBox3.Text.Trim
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                TextBox4.Text = ""

                Try
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            TextBox4.Text = numero
                            rango1 = dr("rango1")
                            rango2 = dr("rango2")
                        End While
                    Catch
                        TextBox4.Text = ""
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If numero >= Val(rango1) And numero <= Val(rango2) Then
                Else
                    Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    numero = ""
                    nomImpresora = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                TextBox4.Text = CStr(numSucursalPertenece).PadLeft(3, "0"c) & CStr(NroTimbrado).PadLeft(3, "0"c) & TextBox4.Text.PadLeft(7, "0"c)
                Dim v As Long
                Dim t As Long
                t = TextBox3.Tag
                v = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & t & " ")
                If v > 0 Then
                    Mensaje("Comprobante de Ventas ya Existe")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim codcomprob As Long
                    Dim v1 As Long
                    codcomprob = TextBox3.Tag
                    v1 = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcomprob & " ")
                    If v1 > 0 Then
                        Mensaje("Comprobante de Ventas ya Existe")
                        TextBox4.Focus()
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox6.Text = TextBox6.Text.ToUpper
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim monedas As String
                    monedas = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = monedas
                    decimalmoneda()
                    MonedaCotizacion()
                End If
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim dsmoneda As New DataSet
            dsmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsmoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsmoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.CODMONEDA"))
            codmoneda = (TextBox6.Tag)
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dsmoneda As New DataSet
            dsmoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True

            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            rbCotizacion2Venta.Checked = True
            TextBox15.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
        End Try
    End Sub
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva1 As New DataSet
            Dim dsIva2 As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dsIva1 = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIva1, "Table.CODIVA"))
            dsIva2 = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("tag", dsIva2, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("tag", dsIva2, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            PORIVA = Math.Round(TxtMoneda22.Tag, 2)
            COIVA = Math.Round(TxtMoneda23.Tag, 2)

        Catch p As SqlException
            MsgBox("Error" & vbCrLf & p.Message)
        Finally
            If TxtMoneda22.Tag = 0 Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim dsprioridad As New DataSet
            TextBox14.DataBindings.Clear()
            dsprioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", dsprioridad, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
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
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally

        End Try
    End Sub

End Class
End Namespace
