Imports System.Data.OleDb
Imports System.Drawing.Text
Imports BD.DbConex
Imports Funcion
Imports MetroFramework
Imports Reportes

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits Form


    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA",
                                       "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim RightT As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" &
                              "0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(RightT, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 42 And TextBox9.ReadOnly = False Then
                If cmdGrabar.Enabled Then BuscarProductos()
                e.Handled = True
            End If

            If KeyAscii = 13 Then
                If TextBox9.ReadOnly = False Then

                    If TextBox9.Text = "F" Or TextBox9.Text = "" Then
                        If dtFormaCobro.Rows.Count = 0 Then
                            If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") =
                            MsgBoxResult.Yes Then

                                Button2_Click(Nothing, Nothing)


                                TextBox9.Text = ""
                                cmdGrabar.Focus()
                                RadioButton1.Checked = True

                            Else

                                If Label19.Text = "CLIENTE GENERAL" Then
                                    Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                                Else
                                    RadioButton2.Checked = True
                                    cuotas()
                                    TextBox9.Text = ""
                                    NumericUpDown1.Focus()
                                    Button2.Visible = False
                                End If

                            End If
                        End If

                        TextBox9.Text = ""
                    Else
                        TxtMoneda3.Focus()
                    End If
                Else
                    TxtMoneda3.Focus()
                End If
            End If
        End If


        If KeyAscii = 0 Then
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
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

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda29.Focus()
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

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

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

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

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


    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = False Then Exit Sub

        TextBox2.Text = TextBox2.Text.ToUpper

        Label19.Text = ""
        Label57.Text = ""

        If TextBox2.Text = "" Then
            Mensaje("Debe cargar un Cliente")
            TextBox2.Focus()
            Exit Sub
        Else
            If clienteKey = "0" Then
                If sentFuncion.Validar_Tabla_Sin_Max("count(CODCLIENTE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Replace("'", "''")) > 1 Then
                    MdBuscador.Buscar_Tabla_Ultimo("CLIENTES C ",
                                                   "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)",
                                                   "C.CODCLIENTE",
                                                   "RTRIM(C.NUMCLIENTE)",
                                                   "Clientes con número: " & TextBox2.Text.Trim,
                                                   "ISNULL(C.ESTADOCLIENTE,0) = 0 AND C.NUMCLIENTE = '" & TextBox2.Text.Trim.Replace("'", "''") & "' and C.CODEMPRESA =",
                                                   "",
                                                   "",
                                                   "RTRIM(C.RUC)", "RUC", "RTRIM(C.NUMFICHA)", "FICHA", "RTRIM(C.TELEFONO)", "TELEFONO", "", "")

                    If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then TextBox2.Tag = MdBuscador.Campo_clave_tablas

                Else
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES",
                                                             "ISNULL(ESTADOCLIENTE,0) = 0 AND NUMCLIENTE", TextBox2.Text.Replace("'", "''"), Principal.EmpCodigo)
                End If
            End If
            If TextBox2.Tag = 0 Then
                CargarCliente()
                clienteKey = "0"
                Exit Sub
            End If


            clienteKey = "0"

            Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)

            Label57.Tag = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            Label57.Text = sentFuncion.Descripcion_Tabla("desRUBROCLIENTE", "RUBROCLIENTE", "codRUBROCLIENTE", Label57.Tag, Principal.EmpCodigo)

            ESTAODCLIENTE = CInt(Principal.funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag & "' --",
                                                                     Principal.EmpCodigo))

            Dim numFicha As String = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS",
                                                                   "CODCLIENTE", TextBox2.Tag,
                                                                   Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)

            If numFicha = "" Or numFicha = "0" Then
                numFicha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag,
                                                         Principal.EmpCodigo)
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & numFicha
            Else
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & numFicha
            End If
            If numFicha = "0" Then numFicha = ""

            ESTAODCLIENTE = CInt(Principal.funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag & "' --",
                                                                     Principal.EmpCodigo))
            If ESTAODCLIENTE = 1 Then
                Mensaje("El Cliente está inactivo...Verifique!!!")
                TextBox2.Focus()
            End If

            TextBox21.Tag = listaprecio
            TextBox21.Text = ""
            Label39.Text = ""

            If TextBox21.Tag = 0 Then
                Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                TextBox2.Focus()
            Else
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio,
                                                               Principal.EmpCodigo)
                Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio,
                                                             Principal.EmpCodigo)
            End If


            minimafecha = ""
            saldocliente()
            If CDbl(TextBox13.Text) = 1 Then
                If minimafecha <> "" Then
                    Dim diferencia As Long
                    diferencia = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))

                    If diferencia > VencimientoFactura Then
                        Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura &
                                " días, necesita autorización para facturar!!!")
                    End If

                End If
            End If

            If detVentas.Rows.Count = 0 Then
                cargardetallePedidoNoCubierto()

                If detPedidoNo.Rows.Count > 0 Then
                    CargarPedidosNOcubiertos()
                End If
            End If
        End If
    End Sub


    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated

        Dim rangodesde As String
        Dim rangohasta As String

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE",
                                                                "TIPOCOMPROBANTE",
                                                                "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

        If TextBox3.Text <> "" And cmdGrabar.Enabled = True Then

            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
                                                         "NUMTIPOCOMPRO", TextBox3.Text.Replace("'", "''"),
                                                         Principal.EmpCodigo)

            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or
               TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If

            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO",
                                                  CStr(numcompro).Replace("'", "''"),
                                                  Principal.EmpCodigo)

            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            Principal.nomImpresora = ""

            Try
                TextBox4.Text = ""

                Dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina,
                                      Principal.EmpCodigo, CLng(txtNumSucursal.Tag))
                Try
                    While Dr.Read
                        numero = Dr.Item("ultimo") + 1
                        Principal.nomImpresora = Dr.Item("impresora")
                        Timbrado = Dr.Item("TIMBRADO")
                        rangodesde = Dr.Item("rangodesde")
                        rangohasta = Dr.Item("rangohasta")

                        If Me.cmdGrabar.Text = "&Grabar" Then TextBox4.Text = numero
                    End While
                Catch
                Finally
                    Dr.Close()
                End Try
            Catch
            End Try

            If Not (CInt(numero) >= CInt(rangodesde) And CInt(numero) <= CInt(rangohasta)) Then
                Mensaje("El Comprobante se encuentra fuera del rango asignado. Favor comunicar a Administración.")
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If


            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = Principal.NroTimbrado & Principal.IpMaquina &
                            TextBox4.Text.PadLeft(7, "0"c)

            'Alerta sobre el timbrado
            Dim FechaVigencia As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)",
                                                                              "DETPC",
                                                                              " IP = " & Principal.IpMaquina & " AND " & "CODSUCURSAL = " & txtNumSucursal.Tag & " and CODCOMPROBANTE",
                                                                              codcompro,
                                                                              Principal.EmpCodigo)

            If FechaVigencia <> "0" Then
                If CDate(TextBox5.Text.Trim) > CDate(FechaVigencia) And FechaVigencia <> "" Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " &
                           vbCrLf & " favor verificar el mismo", vbCritical, "ATENCIÓN")

                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("Debe definir una fecha de validez del Timbrado")
            End If

            If TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & "  en la Maquina " & Principal.IpMaquina &
                        " !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0,
                                                      Principal.UsuCodigo, 0) Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina,
                                                      CLng(TextBox3.Tag),
                                                      Principal.UsuCodigo, 1) Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If

        Else
            If TextBox3.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Tipo de Comprobante")
            Else
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text.Replace("'", "''"),
                                                      Principal.EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox3.Tag = codcompro

                    Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE",
                                                                 "NUMTIPOCOMPRO",
                                                                 TextBox3.Text.Replace("'", "''"),
                                                                 Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub


    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Dim numero As Long
        Dim numero2 As Long

        If Me.cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim codcompro As Long = CLng(TextBox3.Tag)

                    numero = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA",
                                                       TextBox4.Text.Replace("'", "''"),
                                                       Principal.EmpCodigo & " AND CODCOMPROBANTE = " & codcompro & " AND NROTIMBRADO=" &
                                                       Timbrado & "  ")

                    If numero = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = numero
                            If Me.cmdGrabar.Enabled Then
                                MessageBox.Show("Comprobante ya existe." & vbCrLf & "Verifique Rango de Comprobante.")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                Dim codcompro As Long

                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                Else
                    codcompro = CLng(TextBox3.Tag)
                End If

                TextBox4.Text = TextBox4.Text.ToUpper

                numero2 = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text.Replace("'", "''"),
                                                    Principal.EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) &
                                                    "  AND CODCOMPROBANTE = " & codcompro & " ")

                TextBox1.Text = numero2

                If numero2 = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(CLng(TextBox1.Text))
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            End If
        End If

    End Sub


    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated

        If cmdGrabar.Enabled = False Then Exit Sub

        If TextBox6.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Código de Moneda")
            Exit Sub
        Else
            Label21.Text = ""

            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Replace("'", "''"),
                                                     Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim Desc As String
                Desc = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Replace("'", "''"),
                                                     Principal.EmpCodigo)
                Label21.Text = Desc
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub


    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated

        If cmdGrabar.Enabled = False Then Exit Sub

        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Turno")
            Exit Sub
        Else

            Label41.Text = ""

            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text.Replace("'", "''"),
                                                      Principal.EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox20.Focus()
            Else
                Dim Desc As String
                Desc = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text.Replace("'", "''"), Principal.EmpCodigo)
                Label41.Text = Desc
            End If
        End If
    End Sub

End Class
End Namespace
