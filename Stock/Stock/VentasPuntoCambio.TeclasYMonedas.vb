Imports System.Windows.Forms
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form


    'DATOS DE LA CABECERA

    'D,,,,,,,,,,,,,ATOS DEL CLIENTE


#Region "Sub Monedas y eventos"
    Private Sub txtmoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

#End Region

#Region "Evento de los botones Nuevo o Borrar2"

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

#End Region

#Region "Eventos de keypress"

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox2.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente")
                    Dim modSolicitudC As New ClienteMostrador
                    modSolicitudC.txtNumCliente.Focus()
                    modSolicitudC.ShowDialog()
                    If modSolicitudC.DialogResult = Windows.Forms.DialogResult.OK Then
                        TextBox2.Text = modSolicitudC.txtNumCliente.Text
                        TextBox2_Validated(Me, e)
                    Else
                        TextBox2.Focus()
                    End If
                    modSolicitudC.Dispose()

                Else
                    TextBox7.Focus()
                End If

            End If
            If KeyAscii = 42 Then
                buscar_tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                End If
                e.Handled = True 'Quita el pitido
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdAceptar.Focus()

        If KeyAscii = 42 Then
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)

            End If
            e.Handled = True 'Quita el pitido
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            e.Handled = True 'Quita el pitido
        End If
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda4.Text = "0" Then
                TxtMoneda32.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub

#End Region

#Region "Validations para Clientes"

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))

        If cmdGrabar.Enabled = True Then
            'si estoy modificado o grabando un nuevo registros
            If Not TextBox2.Text = "" Then

                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                LimiteCredito = CDec(sentFuncion.Descripcion_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo))
                diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)

                TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim(), EmpCodigo)


                minimafecha = "" 'variable que almacena la minima fecha de factura pendiente
                If TextBox13.Text = 1 Then
                    'Fecha venta
                    If Not minimafecha = "" Then
                        Dim Dias As Long
                        Dias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                        If Dias > VencimientoFactura Then
                            Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días!!!")
                        End If
                    End If
                End If

            End If
        End If

        'DATOS DEL CLIENTE
        codCliente = TextBox2.Tag
        Cliente = Label19.Text
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim cod0 As String

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If Not TextBox3.Text = "" Then
                'descrip del tipo de comprabo
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)



                'TYPECODE DESCRIPCION DE COMPROBANTE
                If TextBox3.Text = "CON" Then
                    cod0 = "CON"
                End If
                If TextBox3.Text = "CRE" Then 'se puede poner la C de credito no quita la c a la C de contado
                    cod0 = "CON"
                End If

                'CODIGO DEL COMPROBANTE
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", cod0, EmpCodigo)

                'TIPO DE VENTA
                If RadioButton1.Checked = True Then
                    TextBox13.Text = 0
                Else
                    TextBox13.Text = 1
                End If

                'SE DEFINE QUE IMPRESION SE VA A UTILIZAR
                nombrereport = "impfacturaultimo"

                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                End If


                'CODIGO PARA TRAER EL NUMERO DE COMPROBANTE ASIGNADO EN LA TABLA DETALLE
                nomImpresora = ""
                TextBox4.Text = ""
                Try
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        Do While dr.Read
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            TextBox4.Text = numero
                        Loop
                    Catch ex As Exception
                        TextBox4.Text = ""
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    TextBox4.Text = ""
                    Mensaje(ex.Message)
                End Try

                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                Else
                    'autonumerar con 7 caracteres
                    Dim i As Integer
                    Dim ultimoNumero As String = TextBox4.Text.Trim
                    If ultimoNumero.Trim.Length < 7 Then
                        Dim a As Integer = 7 - ultimoNumero.Trim.Length
                        For i = 1 To a Step 1
                            ultimoNumero = "0" & ultimoNumero
                        Next
                    End If
                    TextBox4.Tag = ultimoNumero
                    TextBox4.Text = ""
                    TextBox4.Text = IpMaquinaSuc & IpMaquina & TextBox4.Tag
                End If
            End If
            GroupBox4.Enabled = False


        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs)
        Dim control As Long
        If cmdGrabar.Enabled = True Then
            If Not TextBox4.Text = "" Then
                Dim tipocompro As Long = TextBox3.Tag
                control = sentFuncion.Validar_Tabla("codventa", "VentasPunto", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & tipocompro & " AND CODSUCURSAL = " & TextBox17.Tag & " ")
                If control > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim des As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = des
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If

        End If
    End Sub

#End Region

#Region "moneda"
    'SUB DONDE TOMO LAS CARACTERISTICAS DE LA MONEDAS PARA LUEGO PODER SER UTILIZADAS
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim dt As New DataSet
            'buscar moneda predetermiada detalle del comprobante
            dt = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dt, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dt, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dt, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try

            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataSet
            dt = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dt, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dt, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dt, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dt, "Table.Cotizacion2Compra"))

            Me.rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TextBox15.DataBindings.Add(New Binding("Tag", dt, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", dt, "Table.MONEDA2"))
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dt As New DataSet
        dt = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dt As New DataSet
        dt = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

#End Region

End Class
End Namespace
