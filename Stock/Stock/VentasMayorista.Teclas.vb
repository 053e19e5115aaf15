Imports Funcion
Imports BD
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports TextConta
Imports System.Data.SqlClient
Imports FacturacionElectronica
Imports EsquemasFacturacionElectronica
Imports CrystalDecisions.Windows.Forms
Namespace stock
Partial Public Class VentasMayorista
    Inherits Form


    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If tecla = 13 And TextBox9.Text <> "" Then
            TxtMoneda3.Focus()
        End If
        If tecla = 43 Then
            TextBox21.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If
        If tecla = 0 Then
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
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda30.Focus()
        End If
        If tecla = 0 Then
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
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda5.Focus()
        End If
        If tecla = 0 Then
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
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda6.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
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

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If TextBox2.Tag = 0 Then
                    CargarCliente()
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()

                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

                        End If
                    Else
                        TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()

                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    End If

                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox20.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If

                    minimafecha = ""
                    saldocliente()
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim dia As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If dia > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                            End If
                        End If
                    End If
                End If

            Else
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" Then
            If cmdGrabar.Text = "&Grabar" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                    numcompro = "CON"
                Else
                    numcompro = TextBox3.Text
                End If
                nombrereport = "impFacturaNuevoFormato2"
                If TextBox3.Text = "CON" Or TextBox3.Text = "CO1" Or TextBox3.Text = "BCO" Or TextBox3.Text = "CO01" Or TextBox3.Text = "TIC" Then
                    TextBox13.Text = 0
                End If
                If TextBox3.Text = "CRE" Or TextBox3.Text = "CR1" Or TextBox3.Text = "BCR" Or TextBox3.Text = "CR01" Then
                    TextBox13.Text = 1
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
                        Do While dr.Read
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            rango2 = dr("RANGO2")
                            If Val(numero) > Val(rango2) Then
                                MessageBox.Show("No posee números disponibles para facturar." & vbNewLine &
                                                "Comuníquese con su administrador.",
                                                "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                TextBox3.Focus()
                                Exit Sub
                            End If
                            TextBox4.Text = ""
                            TextBox4.Text = numero
                        Loop
                    Catch
                        If Val(numero) > Val(rango2) Then
                            MessageBox.Show("No posee números disponibles para facturar." & vbNewLine &
                                            "Comuníquese con su administrador.",
                                            "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
                If TextBox4.Text <> "" Then TextBox4.Text = TextBox17.Text.Trim & IpMaquina & TextBox4.Text.PadLeft(7, "0"c)
                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If cmdGrabar.Text = "&Grabar" Then
                    If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                    If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1) = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                End If
            End If
        Else
            Mensaje("No existe tipo de comprobante")
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Dim codint As Long
        Dim coddoc As Long
        Dim dato As String

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    coddoc = TextBox3.Tag
                    codint = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, EmpCodigo & " AND FECHAVENTA <> '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & coddoc & " ")
                    If codint <> 0 Then
                        dato = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", codint, EmpCodigo)
                        Dim result As DialogResult = MessageBox.Show("Ya existe el número de Comprobante " & TextBox4.Text.Trim & " en fecha " & dato.Trim & ", desea continuar?",
                                                             "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                        If result = Windows.Forms.DialogResult.No Then
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    End If
                    codint = 0
                    codint = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & coddoc & " ")
                    If codint = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = codint
                            If cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
                            saldocliente()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                coddoc = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim ultcodcobroaux As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & coddoc & " ")
                TextBox1.Text = ultcodcobroaux
                If ultcodcobroaux = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Dim ultcodcobroaux As Long
        If cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub
    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated
        Dim ultcodcobroaux As Long
        If cmdGrabar.Enabled = True Then
            Label36.Text = ""
            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox20.Focus()
            Else
                Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL" 'esto es para que se muestre en dolares
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

End Class
End Namespace
