Imports System.Data.SqlClient
Imports Funcion
Imports System.Drawing.Graphics
Imports system.windows.forms
Imports vb = Microsoft.VisualBasic
Imports cm = System.ComponentModel
Imports System
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            Dim lstvalida As Long
            lstvalida = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", Me.TextBox2.Tag, EmpCodigo, "")

            Dim prclis As String
            prclis = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", lstvalida, EmpCodigo)

            If prclis.Trim = "MAYORISTA" Then
                TxtMoneda29.ReadOnly = True
                TxtMoneda29.Focus()
            Else
                TxtMoneda29.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Dim lstvalida As Long
                lstvalida = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", Me.TextBox2.Tag, EmpCodigo, "")

                Dim prclis As String
                prclis = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", lstvalida, EmpCodigo)

                If prclis.Trim = "MAYORISTA" Then
                    TxtMoneda29.ReadOnly = True
                    TxtMoneda29.Focus()
                Else
                    TxtMoneda29.Focus()
                End If
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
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
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If cmdGrabar.Enabled Then
            Me.TextBox2.Text = Me.TextBox2.Text.ToUpper()

            Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                If TextBox2.Tag = 0 Then
                    Dim editarcliente As New frmMensaje
                    editarcliente.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
                    editarcliente.ShowDialog()

                    If editarcliente.DialogResult = Windows.Forms.DialogResult.Yes Then
                        CargarCliente()
                    Else
                        TextBox2.Focus()
                    End If
                    editarcliente.Dispose()
                Else
                    If sentFuncion.Validar_Tabla("ISNULL(ESTADOCLIENTE,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "") = 1 Then
                        MsgBox("Solicite al administrador activar el cliente", MsgBoxStyle.Information, "Cliente Inactivo")
                        TextBox2.Focus()
                        Exit Sub
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                        listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                        LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo)
                        diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                    End If
                    Me.TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                    SaldoCtaCte = sentFuncion.ExecuteScalar("SELECT isnull(SUM(SALDOCUOTA), 0) AS [CTA CTE] FROM FACTURACOBRAR WHERE CODVENTA IN (SELECT CODVENTA FROM VENTAS WHERE CODCLIENTE = " & TextBox2.Tag & " )")

                    clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")

                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    If bloqueado = 1 And Label43.Text = "CREDITO" Then
                        MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                        TextBox24.Focus()
                    End If
                    If clientecredito = 0 And Label43.Text = "CREDITO" Then
                        MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                        TextBox24.Focus()
                    End If

                    If Me.TextBox2.Text <> "001" Then

                        Dim telcliente As String = ""
                        telcliente = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(TELEFONO),'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                        If telcliente = "" Or telcliente = "0" Or telcliente.Length < 6 Then
                            MsgBox("El cliente no tiene registrado celular", MsgBoxStyle.Information, "Solicite Teléfono o Celular")
                            Call CargarCliente()
                        End If

                        Dim dircliente As String = ""
                        dircliente = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(DIRECCION),'')", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                    End If

                    Me.TextBox20.Text = ""
                    Me.Label36.Text = ""
                    Me.TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", Me.TextBox2.Text, EmpCodigo, "")
                    If TextBox20.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        Me.TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Me.Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If
                    Me.TextBox21.Tag = listaprecio
                    Me.TextBox21.Text = ""
                    Me.Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        Me.TextBox2.Focus()
                    Else
                        Me.TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Me.Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)

                        If Label39.Text.Trim = "MAYORISTA" Then
                            TxtMoneda29.ReadOnly = True
                            TxtMoneda17.ReadOnly = True
                        Else
                            TxtMoneda29.ReadOnly = False
                            TxtMoneda17.ReadOnly = False
                        End If
                    End If


                    Me.TextBox23.Text = ""
                    Me.Label41.Text = ""
                    If TextBox23.Tag = 0 Then
                        Mensaje("El Cliente no posee un repartidor registrado...Verifique!!!")

                    Else
                        Me.TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                        Me.Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    End If
                    minimafecha = ""
                    Call saldocliente()

                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim diaf As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text)) 'fecha comprobante
                            If diaf > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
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

                If LimiteCredito < totalcheques And Label43.Text = "CONTADO" Then
                    MsgBox("Este cliente supera por " & Math.Round(totalcheques - LimiteCredito, canDecimales) & " su límite de Cheques Diferidos definido", MsgBoxStyle.Information, "Saldo Supera Límite")
                    TextBox24.Focus()
                End If


            Else
                Mensaje("Debe cargar un Cliente")
            End If
        End If

        TxtMoneda32.Text = SaldoCtaCte
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)

        If Me.RadioButton2.Checked = True Then
            If bloqueado = 1 Then
                MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                TextBox2.Focus()
            ElseIf clientecredito = 0 Then
                MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                TextBox2.Focus()
            Else
                RadioButton2.Checked = True
                TextBox24.Text = "002"
                TextBox24_Validated(Nothing, Nothing)
                TextBox7.Focus()
            End If
        Else
            RadioButton1.Checked = True
            TextBox24.Text = "001"
            TextBox24_Validated(Nothing, Nothing)
            TextBox28.Text = "EFE"
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If Me.TextBox3.Text <> "" And cmdGrabar.Enabled = True Then
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            TextBox17.Text = sentVentas.recuperarTimbrado(txtNumSucursal.Tag, TextBox3.Tag, IpMaquina, EmpCodigo)
            If TextBox17.Text = "" OrElse TextBox17.Text = 0 Then
                Mensaje("Este comprobante no tiene asignado un nro de Timbrado, por favor verifique")
                TextBox3.Text = ""
                TextBox3.Tag = 0
                Label20.Text = ""
                TextBox3.Focus()
            End If

            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If

            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, "") = 0 Then
                TextBox13.Text = 0
            Else
                TextBox13.Text = 1
            End If


            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, "")
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If

            nomImpresora = ""
            Try
                TextBox4.Text = ""
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read
                        numero = dr.Item("ultimo") + 1
                        nomImpresora = dr.Item("impresora")
                        If cmdGrabar.Text = "&Grabar" Then

                            TextBox4.Text = numero
                        End If

                    Loop
                Catch
                    Throw
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje("Ha ocurrido un error al recuperar el numero de comprobante: " & ex.Message)
                TextBox4.Text = ""
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End Try

            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then Me.TextBox4.Text = numSucursalPertenece & NroTimbrado & TextBox4.Text.PadLeft(7, "0"c)

            Dim fechaValidez As String

            fechaValidez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
            If fechaValidez <> "0" Then
                If CDate(Me.TextBox5.Text.Trim()) > CDate(fechaValidez) And fechaValidez <> "" Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf &
                           " favor verificar el mismo", vbCritical, "ATENCIÓN")
                    Me.TextBox4.Text = ""
                    Me.TextBox3.Focus()
                    Exit Sub
                End If

            Else
                Mensaje("Debe definir una fecha de validez del Timbrado")
            End If

            If Me.TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")

                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            If cmdGrabar.Text = "&Grabar" Then

                If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

                If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1) Then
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
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, "")
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox3.Tag = codcompro
                    Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim numero As Long
        Dim compobante As Long
        Dim NumVentas As Long

        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then

                If TextBox4.Text.Length > 0 Then
                    compobante = TextBox3.Tag
                    NumVentas = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", TextBox4.Text, EmpCodigo & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  and CODCOMPROBANTE = " & compobante & " ", "")

                    If NumVentas = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = NumVentas
                            If cmdGrabar.Enabled Then
                                MessageBox.Show("Comprobante ya existe para este Año." & vbCrLf & "Verifique Rango de Comprobante.")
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
                    Exit Sub
                End If

                compobante = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper()
                numero = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & compobante & " ", "")
                TextBox1.Text = numero

                If numero = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()

                    Call saldocliente()

                End If

            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Moneda As String
        If cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Moneda")
            Else
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, "")
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Moneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = Moneda

                    DecimalMoneda()
                    DecimalCotizacion()
                    MonedaCotizacion()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
