Option Compare Text

Imports BD.Datos
Imports Funcion.Funcion
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    'Declaracion del datareader
    Dim dr As SqlClient.SqlDataReader
    Dim codmoneda As Long
    Dim con As Integer
    Dim ruc As String
    Dim cedula As String

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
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
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        'Esta se ejecuta al salir del campo codigo Cliente
        Dim totLetras, cont As Integer
        Dim punto As String
        Dim numLetra As String
        Dim ipaux As String
        Dim kk, kl, km, kq As String

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." And TextBox2.ReadOnly = False Then
                TextBox2.Text = TextBox2.Text.ToUpper
                punto = "-"
                Label19.Text = ""

                If TextBox2.Text <> "" Then

                    If TextBox2.Text.Trim = "9999" Then
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Call Mensaje("No puede presupuestar a este cliente")
                        Exit Sub
                    End If

                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                    If TextBox2.Tag = 0 Then
                        'Si el codClientero no existe
                        'Cargo los datos del cliente Inactivo
                        Call CargarCliente(0)
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If

                        'RECUPERAMOS EL VENDEDOR DEL CLIENTE PARA USARLO EN PEDIDOS

                        TextBox7.Text = ""
                        Label29.Text = ""
                        'tag = codigo del vendedor
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                        If TextBox7.Tag = 0 Then
                            Call Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            Dim VengoCombo As Integer = 0
                            VengoCombo = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                            If VengoCombo = 1 Then
                                Call Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                                Call CargarCliente(1)
                                Exit Sub
                            Else

                                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo, True)
                            End If
                        End If

                    End If

                    'Informamos en el paso al usuario...

                    If TextBox2.Text.Trim <> "9999" Then
                        ruc = ""
                        cedula = ""
                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        Call ActualizarRucCliente()
                        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
                        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)

                        'ACTUALIZAR IRP SEGUN EL %
                        sentFunction.ActualizaIRP(TextBox2.Tag, CInt(EmpCodigo))

                        If cedula.Trim <> "" Then
                            If cedula.Length > 20 Then
                                MsgBox("La cantidad de digitos ingresados supera al limite")
                                TextBox2.Focus()
                                Exit Sub
                            End If

                            If IsNumeric(cedula) = False Then
                                MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                TextBox2.Focus()
                                Exit Sub
                            End If


                            totLetras = cedula.Trim.Length

                            For cont = 0 To totLetras - 1
                                ipaux = cedula.Substring(cont, 1)
                                numLetra = cedula.Substring(cont, 1)
                                If InStr(punto, ipaux, CompareMethod.Text) <> 0 Then
                                    MsgBox("No debe ingresar guión(-)")
                                    TextBox2.Focus()
                                    Exit Sub
                                End If
                            Next

                        End If

                        If (ruc = "" And cedula = "") Or ruc = "0" Or cedula = "0" Then
                            Call Mensaje("No puede facturar con este Cliente")
                            TextBox2.Focus()
                            Exit Sub
                        End If


                        If ruc <> "" Then
                            If ruc.LastIndexOf("-") + 1 > 0 Then
                                kk = ruc.Substring(0, ruc.LastIndexOf("-"))
                                If ruc.LastIndexOf("-") + 1 < Len(ruc.Trim) Then
                                    kl = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                    km = sentFuncion.GetDV(kk)
                                    If km <> kl Then
                                        MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")
                                        TextBox2.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            MsgBox("El formato ingresado es incorrecto")
                            TextBox2.Focus()
                            Exit Sub
                        End If

                        TextBox2.ReadOnly = False
                    Else
                        TextBox2.ReadOnly = True
                        totLetras = ruc.Trim.Length
                        For cont = 0 To totLetras - 1
                            kq = ruc.Substring(cont, 1)
                        Next


                        If InStr(punto, kq, CompareMethod.Text) <> 0 Then
                            MsgBox("Debe ingresar el digito verificador ")
                            TextBox2.Focus()
                        Else

                        End If

                    End If

                Else
                    Call Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If

            Else

            End If
        Else

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        'Esta se ejecuta al salir del campo Tipo Comprobante
        If Me.cmdGrabar.Enabled Then
            Dim MensajeRetorno As String = sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)

            Call Mensaje(MensajeRetorno)

            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)

                MonedaPredeterminadaDolares()
                nomImpresora = ""

                Try

                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina3, EmpCodigo, SucCodigo)
                    Try

                        While dr.Read

                            If Me.cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                TextBox4.Text = numero
                            End If
                            nomImpresora = dr("impresora")
                        End While

                    Catch exc As Exception
                    Finally
                        dr.Close()

                    End Try


                Catch ex As Exception
                    If Me.cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                End Try

                If TextBox4.Text = "" Then
                    Call Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            Else
                Call Mensaje("No existe tipo de comprobante")
                TextBox3.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim codigo, codComprobante, ultimo, numpedi, nump As Long
        'Esta se ejecuta al salir del campo Numero de presupuesto
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    codComprobante = TextBox3.Tag
                    codigo = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codComprobante & " ", True)
                    If codigo = 0 Then
                        Call Mensaje("Codigo nuevo")
                    Else
                        'Rutina para verificar si el tipo de comprobante ingresado coincide con la venta actual.

                        nump = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND TIPOPRECIO = " & tipoPrecio & " ", True)

                        If nump = 0 Then
                            If tipoPrecio = 1 Then
                                Call Mensaje(" ESTE COMPROBANTE ES DEL TIPO DETALLE  Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO MAYORISTA !!!")
                                TextBox4.Focus()
                                Exit Sub
                            End If
                            If tipoPrecio = 2 Then
                                Call Mensaje(" ESTE COMPROBANTE ES DEL TIPO MAYORISTA Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO DETALLE !!!")
                                TextBox4.Focus()
                                Exit Sub
                            End If
                        End If
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = codigo
                            If Me.cmdGrabar.Enabled = True Then Call Mensaje("Comprobante ya Existe..!!!")
                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            Call CargarDetalle()
                        End If
                    End If
                Else
                    Call Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Call Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                codComprobante = TextBox3.Tag

                TextBox4.Text = TextBox4.Text.ToUpper

                ultimo = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                TextBox1.Text = ultimo
                If ultimo = 0 Then

                    Call Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")
                Else
                    HabilitarBotones()

                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    Call CargarDetalle()
                End If
            End If
        End If

        numpedi = TextBox3.Tag

        Dim cod As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & numpedi & " ", True)

        If cod = "0" Then
            TextBox2.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        'Esta se ejecuta al salir del campo Numero de moneda
        If Me.cmdGrabar.Enabled Then
            Dim descri As String
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)

            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                descri = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
                Label21.Text = descri
                Call DecimalMoneda()

                Call DecimalCotizacion()
                Call MonedaCotizacion()
            End If
        End If

    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        'Esta rutina carga la moneda predeterminada de la empresa
        Dim dr As New DataSet
        Try
            dr = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dr, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dr, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dr, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag

            Call DecimalCotizacion()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()

        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo, True)
            codmoneda = TextBox6.Tag

            Call DecimalCotizacion()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub

    Private Sub MonedaCotizacion()

        Try

            Dim dr1 As New DataSet

            dr1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dr1, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dr1, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dr1, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dr1, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag

            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", dr1, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dr1, "Table.MONEDA2"))

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")

        End Try

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dr1 As New DataSet
        dr1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dr1, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub


    Public Sub CotizacionMonedaProducto()
        Dim dr1 As New DataSet
        dr1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dr1, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

End Class
End Namespace
