Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            Dim a, V As String
            TextBox2.Text = TextBox2.Text.ToUpper()
            Label19.Text = ""
            Label57.Text = ""
            If TextBox2.Text <> "" Then

                'GENERACION DE ACUERDOS
                If clienteKey = "0" Then
                    If sentFuncion.Validar_Tabla_Sin_Max("count(CODCLIENTE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Replace("'", "''")) > 1 Then
                        MdBuscador.Buscar_Tabla_Ultimo("CLIENTES C ", "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)", "C.CODCLIENTE", "RTRIM(C.NUMCLIENTE)", "Clientes con número: " & TextBox2.Text.Trim, "ISNULL(C.ESTADOCLIENTE,0) = 0 AND C.NUMCLIENTE = '" & TextBox2.Text.Trim.Replace("'", "''") & "' and C.CODEMPRESA =", "", "", "RTRIM(C.RUC)", "RUC", "RTRIM(C.NUMFICHA)", "FICHA", "RTRIM(C.TELEFONO)", "TELEFONO", "", "")
                        If MdBuscador.Campo_clave_tablas <> 0 Then
                            TextBox2.Tag = MdBuscador.Campo_clave_tablas
                        End If

                    Else
                        'FIN GENERACION ACUERDOS
                        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "ISNULL(ESTADOCLIENTE,0) = 0 AND NUMCLIENTE", TextBox2.Text.Replace("'", "''"), Principal.EmpCodigo)
                    End If
                End If
                If TextBox2.Tag = 0 Then

                    CargarCliente()
                    clienteKey = "0"
                Else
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

                    'CLIENTE APOYO SOCIAL

                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
                    Dim clientecodigo As Integer = 0

                    If banBeneficiado = True Then
                        clientecodigo = TextBox33.Tag
                    Else
                        clientecodigo = TextBox2.Tag
                    End If

                    Dim numficha As String
                    numficha = sentFuncion.Descripcion_Tabla("ISNULL(NUMFICHA,0)", "CLIENTESFICHAS", "CODCLIENTE", clientecodigo, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)

                    ESTAODCLIENTE = Principal.funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", clientecodigo & "' --", Principal.EmpCodigo)
                    If TextBox2.Text.Trim.Length > 0 Then
                        V = sentFuncion.Descripcion_Tabla("CODCLIENTE_ASOCIADO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Replace("'", "''"), Principal.EmpCodigo)

                        If TextBox33.Tag IsNot Nothing Then

                            If sentFuncion.Descripcion_Tabla("CODCLIENTE_ASOCIADO", "CLIENTES", "CODCLIENTE", TextBox33.Tag, Principal.EmpCodigo) = TextBox2.Tag Then
                                banBeneficiado = True
                            Else
                                banBeneficiado = False
                            End If
                        Else
                            banBeneficiado = False
                        End If

                    End If
                    If banBeneficiado = False Then



                        If V <> "" AndAlso V <> 0 Then
                            If Not V Is Nothing Then
                                a = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", V, Principal.EmpCodigo)
                                Dim msg As New frmMensaje
                                msg.lblMensaje.Text = "Este Cliente esta asociado con " & a & ". ¿Desea Facturar a esta razón social?"
                                msg.ShowDialog()
                                If msg.DialogResult = DialogResult.Yes Then
                                    TextBox33.Tag = TextBox2.Tag
                                    TextBox33.Text = Label19.Text
                                    TextBox2.Tag = V
                                    Label19.Text = a
                                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", V, Principal.EmpCodigo)
                                    TextBox33.Enabled = False
                                    Label57.RightToLeft = RightToLeft.Yes
                                    banBeneficiado = True
                                Else

                                    TextBox33.Tag = Nothing
                                    TextBox33.Text = ""

                                    Label57.RightToLeft = RightToLeft.No
                                End If
                                msg.Dispose()
                            End If
                        Else
                            TextBox33.Text = ""
                            TextBox33.Tag = Nothing
                            Label57.RightToLeft = RightToLeft.No
                        End If
                    End If
                    Dim b As String
                    b = sentFuncion.Descripcion_Tabla("ISNULL(NUMFICHA,0)", "CLIENTESFICHAS", "CODCLIENTE", clientecodigo, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
                    If b = "" Or b = "0" Then
                        If b = "" Then
                            b = ""
                        End If
                        b = sentFuncion.Descripcion_Tabla("ISNULL(NUMFICHA,0)", "CLIENTES", "CODCLIENTE", clientecodigo, Principal.EmpCodigo)
                        Label57.Text = "Clínica Origen: " & Label57.Text.Trim() & " - " & "Ficha Origen: " & b
                    Else
                        If b = "" Then
                            b = ""
                        End If
                        Label57.Text = "Clínica Origen: " & Label57.Text.Trim() & " - " & "Ficha de Sucursal: " & b
                    End If

                    If sentFuncion.Descripcion_Tabla("CODSUCURSAL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo) <> txtNumSucursal.Tag And _
                        (sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag) = "" Or sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag) = "0") Then


                        ESTAODCLIENTE = Principal.funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag & "' --", Principal.EmpCodigo)
                        If ESTAODCLIENTE = 1 Then
                            Mensaje("El Cliente está inactivo...Verifique!!!")
                            TextBox2.Focus()
                        Else
                            AgregarFichaCliente()
                        End If

                    End If
                    'PARA EL CLIENTE PEDIDO 20120730


                    Dim c As Long
                    c = Principal.funcion.Validar_Tabla("CODTAMIZAJE", "TAMIZAJEDETALLE", "CODCLIENTEMAESTRO", TextBox2.Tag & "' --", Principal.EmpCodigo)
                    If c > 0 Then
                        TextBox30.Tag = Principal.funcion.Validar_Tabla("CODTECNICO", "TAMIZAJE", "CODTAMIZAJE", c, Principal.EmpCodigo)
                        TextBox30.Text = Principal.funcion.Descripcion_Tabla("NUMMEDICO", "MEDICO", "CODMEDICO", TextBox30.Tag, Principal.EmpCodigo)
                        Label60.Text = Principal.funcion.Descripcion_Tabla("DESMEDICO", "MEDICO", "CODMEDICO", TextBox30.Tag, Principal.EmpCodigo)
                    End If

                    Dim hospital As String
                    hospital = sentFuncion.Descripcion_Tabla1("DESHOSPITAL", " HOSPITAL H ,CLIENTES C ", "C.CODHOSPITAL=H.CODHOSPITAL AND CODCLIENTE", TextBox2.Tag, " C.CODEMPRESA= " & Principal.EmpCodigo & " AND C.CODSUCURSAL = " & txtNumSucursal.Tag)

                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox2.Focus()
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                    End If

                    minimafecha = ""

                    saldocliente()

                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim dias1 As Long
                            dias1 = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If dias1 > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " " & "días, necesita autorización para facturar!!!")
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
            Else
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()

            End If

        End If

    End Sub
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))

        If TextBox3.Text <> "" And cmdGrabar.Enabled = True Then
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text.Replace("'", "''"), Principal.EmpCodigo)
            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro.Replace("'", "''"), Principal.EmpCodigo)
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

                dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag)
                Try
                    While dr.Read
                        numero = dr.Item("ultimo") + 1
                        Principal.nomImpresora = dr.Item("impresora")
                        Timbrado = dr.Item("TIMBRADO")
                        If cmdGrabar.Text = "&Grabar" Then
                        End If
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
            If cmdGrabar.Text = "&Grabar" Then
                If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, txtNumSucursal.Tag, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, txtNumSucursal.Tag, Principal.IpMaquina, TextBox3.Tag, Principal.UsuCodigo, 1) = False Then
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
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text.Replace("'", "''"), Principal.EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox3.Tag = codcompro
                    Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text.Replace("'", "''"), Principal.EmpCodigo)
                End If
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated


        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                Dim a, co As Long
                If TextBox4.Text.Length > 0 Then
                    If TextBox4.Text.Length <> 13 Then
                        Mensaje("El numero de factura debe tener 13 digitos")
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    co = TextBox3.Tag
                    If Timbrado <> "" Then a = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & co & " AND NROTIMBRADO=" & Timbrado & "")
                    If a = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = a
                            If Me.cmdGrabar.Enabled = True Then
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
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                Else

                    Dim comproba As Long
                    comproba = TextBox3.Tag
                    TextBox4.Text = TextBox4.Text.ToUpper

                    Dim codventa As Long
                    codventa = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & comproba & " ")
                    TextBox1.Text = codventa
                    If codventa = 0 Then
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
        End If

    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Moneda")
                Exit Sub
            End If

            Label21.Text = ""

            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Replace("'", "''"), Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            End If
            Dim a As String
            a = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Replace("'", "''"), Principal.EmpCodigo)
            Label21.Text = a
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Turno")
                TextBox20.Focus()
                Exit Sub
            End If

            Label41.Text = ""

            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text.Replace("'", "''"), Principal.EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox20.Focus()
                Exit Sub
            End If
            Dim a As String
            a = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text.Replace("'", "''"), Principal.EmpCodigo)
            Label41.Text = a


        End If
    End Sub
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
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
End Class
End Namespace
