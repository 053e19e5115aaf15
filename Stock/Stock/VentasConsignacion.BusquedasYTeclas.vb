Imports System.Math
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus

        MoverLinea(sender, False)

    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim NOMBRETABLA As String = nombre_tabla
        Dim CAMPOABUSCAR As String = campo_para_busqueda

        Dim form As New Buscar()
        Dim myFuncion As New Funcion.Funcion

        Campo_clave_tablas = " "
        form.Text = NOMBRETABLA
        With form
            .Cargar_Datos(myFuncion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, CAMPOABUSCAR, NOMBRETABLA, EmpCodigo, 1))  'cargamos los datos
        End With


        form.ShowDialog()
        If form.DialogResult = DialogResult.OK Then
            'Lo seleccionado esta en Me.ResultadoBusqueda 
            With form.ResultadoBusqueda
                Campo_clave_tablas = .CodBuscar
            End With
        End If
        form.Dispose()

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then

            TextBox3.Focus()
        End If

        If keyascii = 42 Then
            Dim rsb As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            TextBox2.DataBindings.Clear()

            rsb.Dispose()
            rsb.Clear()

            rsb = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", rsb, "Table.NUMCODIGO"))

            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox9.Focus()
        End If
        If keyascii = 42 Then
            Dim rsb As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox3.DataBindings.Clear()

            rsb.Dispose()
            rsb.Clear()

            rsb = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", rsb, "Table.NUMCODIGO"))

            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then

            TextBox5.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then

            TextBox6.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 42 Then
            Dim rsb As New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()

            rsb.Dispose()
            rsb.Clear()

            rsb = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", rsb, "Table.NUMCODIGO"))

            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If keyascii = 13 Then

            TextBox7.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then

            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))


        If keyascii = 13 Then

            TextBox7.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 42 Then

            If cmdGrabar.Enabled Then
                BuscarProductos()
                e.Handled = True
            End If

            e.Handled = True
        End If


        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

            Case Else
                Return
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then

            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

            Case Else
                Return
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda4.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

            Case Else
                Return
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda5.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TxtMoneda5.Focus()

            Case Else
                Return
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda6.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()

            Case Keys.Down
                TextBox9.Focus()

            Case Else
                Return
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled Then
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

                    SaldoCliente()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled Then

            TextBox3.Text = TextBox3.Text.ToUpper
            Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                nomImpresora = ""
                TextBox4.Text = ""
                Try

                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            TextBox4.Text = numero
                            rango1 = dr("rango1")
                            rango2 = dr("rango2")
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception
                End Try
                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " + TextBox3.Text + " en la Maquina " + IpMaquina + " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub

                End If
                If Not (numero >= Val(rango1) And numero <= Val(rango2)) Then
                    Mensaje("Numero fuera del rango para el tipo de comprobante " + TextBox3.Text + " en la Maquina " + IpMaquina + " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    numero = ""
                    nomImpresora = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()
                Else
                    Dim codcomprobante As Long
                    codcomprobante = TextBox3.Tag
                    Dim rta As Long = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcomprobante & " ")
                    If rta > 0 Then
                        Mensaje("Comprobante de Ventas ya Existe")
                        TextBox4.Focus()

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim codcomprobante As Long
                    codcomprobante = TextBox3.Tag
                    Dim rta As Long = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcomprobante & " ")
                    If rta > 0 Then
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

        If cmdGrabar.Enabled Then

            If cmdGrabar.Text = "&Grabar" Then

                TextBox6.Text = TextBox6.Text.ToUpper
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Dim descripcion As String
                    descripcion = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = descripcion
                    Decimalmoneda()
                    MonedaCotizacion()
                End If
            End If

        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim rs2 As New DataSet

            rs2 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", rs2, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", rs2, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", rs2, "Table.CODMONEDA"))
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

            Dim rs2 As New DataSet
            rs2 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", rs2, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", rs2, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", rs2, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", rs2, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            rbCotizacion2Venta.Checked = True


            TextBox15.DataBindings.Add(New Binding("Tag", rs2, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", rs2, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try


    End Sub

    Private Sub IvaPredeterminado()

        Dim rs2 As New DataSet
        Dim rs3 As New DataSet
        Try
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            rs2 = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", rs2, "Table.CODIVA"))
            'Cohiciente
            rs3 = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("tag", rs3, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("tag", rs3, "Table.COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            PORIVA = Round(TxtMoneda22.Tag, 2)
            COIVA = Round(TxtMoneda23.Tag, 2)
        Catch ex As SqlClient.SqlException
            MsgBox("Error" & vbNewLine & ex.Message)

        Finally
            If TxtMoneda22.Tag = 0 Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim rs2 As New DataSet
            TextBox14.DataBindings.Clear()
            rs2 = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", rs2, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")

            End If
        End Try


    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim rta As MsgBoxResult = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If rta = MsgBoxResult.Yes Then

                Mensaje("Borrando")
            End If

        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim HTI As DataGrid.HitTestInfo
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)

            ' Test to see where the user clicked.
            HTI = dg.HitTest(e.X, e.Y)
            ' Select the row that the user clicked on.
            Linea = dgDetalle.Item(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)
            CargarLinea()

        Catch

        Finally
            HTI = Nothing
        End Try

    End Sub
End Class
End Namespace
