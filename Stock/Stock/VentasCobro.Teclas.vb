Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BD.Datos
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Funcion.Funciones
Imports Stock.BuscarValores
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)

    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)

    End Sub
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox9.Focus()
            End If

            If keyascii = 43 And Not TextBox2.ReadOnly Then
                CargarCliente()
                keyascii = 0
            End If

            If keyascii = 42 And Not TextBox2.ReadOnly Then
                mdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes")
                If mdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = mdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", mdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "CODCLIENTE", mdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim keyascii As Short


        keyascii = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then

            TextBox6.Focus()

        End If


        If keyascii = 42 Then

            mdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")

            If mdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = mdBuscador.Campo_clave_tablas
                TextBox3.Text = mdBuscador.Campo_numero_tablas
                Label20.Text = mdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short
        keyascii = CShort(Asc(e.KeyChar))


        If keyascii <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then

            TextBox5.AppendText("/")

        End If

        If keyascii = 13 Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
                Exit Sub
            End If
            Me.cmdGrabar.Focus()

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short
        keyascii = CShort(Asc(e.KeyChar))


        If keyascii >= 48 And keyascii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then

            TextBox5.AppendText("/")

        End If

        If keyascii = 13 Then
            TextBox24.Focus()

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim keyascii As Short


        keyascii = CShort(Asc(e.KeyChar))

        If keyascii = 42 And Not TextBox6.ReadOnly Then
            mdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")

            If mdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = mdBuscador.Campo_clave_tablas
                TextBox6.Text = mdBuscador.Campo_numero_tablas
                Label21.Text = mdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If keyascii = 13 Then
            TextBox4.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If


    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))


        If keyascii = 13 Then
            TextBox2.Focus()
        End If


        If keyascii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))
        If keyascii = 42 And Not TextBox9.ReadOnly Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True

        End If
        If keyascii = 13 And Not TextBox9.ReadOnly Then
            If TextBox9.Text.Trim = "" Then
                If detVentas.Rows.Count = 0 Then
                    Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                Else
                    Dim q = CType(MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta"), System.Windows.Forms.DialogResult)
                    If q = DialogResult.Yes Then
                        RadioButton1.Checked = True
                        Panel3.Visible = True
                        cmdGrabar.Focus()
                        Button2_Click(Nothing, Nothing)
                    Else
                        RadioButton1.Checked = True
                        TextBox9.Focus()
                    End If
                End If
            Else
                etiquetaPesable = "0"
                txtFocus.Text = "linea"
                TxtMoneda3.Focus()
            End If
        End If
        If keyascii = 0 Then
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


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If

        If keyascii = 0 Then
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

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim vartmp As String
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))
        vartmp = TxtMoneda3.Text
        If keyascii = 13 Then
            TxtMoneda4.Focus()
        End If

        If keyascii = 0 Then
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


    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If keyascii = 0 Then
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

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short

        keyascii = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda6.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short
        keyascii = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If keyascii = 0 Then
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
        If cmdGrabar.Enabled = True Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)


                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox7.Text = ""
                    Label29.Text = ""
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo de vendedor no existe...Verifique!!!")
                        TextBox7.Focus()
                    Else
                        TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If
                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox20.Tag = 0 Then
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If
                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox2.Focus()
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    End If
                    TextBox23.Text = ""
                    Label41.Text = ""
                    If TextBox23.Tag = 0 Then
                    Else
                        TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                        Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    End If

                    minimafecha = ""
                    saldocliente()


                    If CDbl(TextBox13.Text) = 1 Then

                        If minimafecha <> "" Then
                            Dim diasvencido = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If diasvencido > VencimientoFactura Then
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
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim resultado As String
        resultado = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        Mensaje(resultado)
        If TextBox3.Text.Trim <> "" And cmdGrabar.Enabled = True Then
            If TextBox3.Text = "TIK" Or TextBox3.Text = "TIK2" Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
                cantidadLineas = 300
            Else
                nombrereport = "impFacturaLovely"
                cantidadLineas = 7
            End If
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If

            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo) = 0 Then
                TextBox13.Text = 0
            Else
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

            Principal.nomImpresora = ""

            Try
                TextBox4.Text = ""
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        numero = dr.Item("ultimo") + 1

                        Principal.nomImpresora = dr.Item("impresora")

                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox4.Text = numero
                        End If

                    End While
                Catch
                Finally
                    dr.Close()
                End Try

            Catch
            End Try


            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = numSucursalPertenece & Principal.NroTimbrado & TextBox4.Text.PadLeft(7, "0")

            Dim fvalidez As String = Principal.funcion.Descripcion_Tabla("VALIDEZ", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
            _NroTimbrado = Principal.funcion.Descripcion_Tabla("isnull(NROTIMBRADO, '')", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & Principal.SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
            Dim fechaactual As Date = TextBox5.Text.Trim

            If fvalidez <> "" AndAlso fechaactual > fvalidez Then
                MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", vbCritical, "ATENCIÓN")
                TextBox4.Text = ""

                TextBox3.Focus()
                Exit Sub
            End If

            If TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            If cmdGrabar.Text = "&Grabar" Then
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, Principal.SucCodigo, IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, Principal.SucCodigo, IpMaquina, CLng(TextBox3.Tag), Principal.UsuCodigo, 1) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated


        If cmdGrabar.Enabled = True Then

            If cmdGrabar.Text = "&Grabar" Then

                If TextBox4.Text.Length > 0 Then
                    Dim comprobante As Long
                    Dim codcomprobante As Long
                    codcomprobante = CLng(TextBox3.Tag)

                    comprobante = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codcomprobante & " AND NROTIMBRADO = " & _NroTimbrado & " ")

                    If comprobante = 0 Then

                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = comprobante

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
                Dim comprobante As Long
                Dim codcomprobante As Long
                codcomprobante = CLng(TextBox3.Tag)
                TextBox4.Text = TextBox4.Text.ToUpper
                comprobante = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codcomprobante & " ")
                TextBox1.Text = comprobante
                If comprobante = 0 Then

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

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If cmdGrabar.Enabled = True Then
            Label21.Text = ""
            Dim nmon As Long
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim descripcion As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = descripcion

                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If

    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated

    End Sub


End Class
End Namespace
