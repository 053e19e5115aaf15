Imports Funcion
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Dim Codlista As Long = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
            Dim Destipolista As String = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Codlista, EmpCodigo)
            If Destipolista.Trim = "MAYORISTA" Then
                TxtMoneda29.ReadOnly = True
                TxtMoneda29.Focus()
            Else
                TxtMoneda29.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Dim Codlista As Long = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                Dim Destipolista As String = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Codlista, EmpCodigo)
                If Destipolista.Trim = "MAYORISTA" Then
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
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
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
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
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
        Dim avisoCondicion As Boolean = False
        If Me.cmdGrabar.Enabled Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Me.Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                If TextBox2.Tag = 0 Then
                    Dim v As New frmMensaje
                    v.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
                    v.ShowDialog()
                    If v.DialogResult = Windows.Forms.DialogResult.Yes Then
                        CargarCliente()
                    Else
                        TextBox2.Focus()
                    End If
                    v.Dispose()
                Else
                    If sentFuncion.Validar_Tabla("ISNULL(ESTADOCLIENTE,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "") = 1 Then
                        MsgBox("Solicite al administrador activar el cliente", vbInformation, "Cliente Inactivo")
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    Me.Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    SaldoCtaCte = sentFuncion.ExecuteScalar("SELECT isnull(SUM(SALDOCUOTA), 0) AS [CTA CTE] FROM FACTURACOBRAR WHERE CODVENTA IN (SELECT CODVENTA FROM VENTAS WHERE CODCLIENTE = " & TextBox2.Tag & " )")
                    clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    'Acá se verifica si el cliente esta bloqueado
                    If bloqueado = 1 And Label43.Text = "CREDITO" Then
                        MsgBox("Este cliente no puede facturar credito", vbInformation, "Cliente bloqueado")
                        TextBox24.Focus()
                        avisoCondicion = True
                    End If
                    If clientecredito = 0 And Label43.Text = "CREDITO" Then
                        MsgBox("Este cliente no es cliente a credito", vbInformation, "Cliente a credito")
                        TextBox24.Focus()
                        avisoCondicion = True
                    End If

                    If TextBox2.Text <> "001" Then
                        Dim Telefono As String = ""
                        Telefono = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(TELEFONO),'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                        If Telefono = "" Or Telefono = "0" Or Telefono.Length < 6 Then
                            MsgBox("El cliente no tiene registrado celular", vbInformation, "Solicite Teléfono o Celular")
                            CargarCliente()
                        End If
                        Dim direccion As String = ""
                        direccion = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(DIRECCION),'')", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    End If
                    TextBox20.Text = ""
                    Me.Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
                    If TextBox20.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Me.Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If
                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Me.Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox2.Focus()
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Me.Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        If Label39.Text.Trim = "MAYORISTA" Then
                            TxtMoneda29.ReadOnly = True
                            TxtMoneda17.ReadOnly = True 'PEDIDO
                        Else
                            TxtMoneda29.ReadOnly = False
                            TxtMoneda17.ReadOnly = False 'PEDIDO
                        End If
                    End If

                    TextBox23.Text = ""
                    Me.Label41.Text = ""

                    If TextBox23.Tag = 0 Then
                        Mensaje("El Cliente no posee un repartidor registrado...Verifique!!!")
                    Else
                        TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                        Me.Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                    End If
                    minimafecha = ""
                    saldocliente()

                    If TextBox13.Text = 1 Then
                        If Not minimafecha = "" Then
                            Dim v As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If v > VencimientoFactura Then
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
                    MsgBox("Este cliente supera por " & Math.Round((totalcheques - LimiteCredito), canDecimales) & " su límite de Cheques Diferidos definido", vbInformation, "Saldo Supera Límite")
                    TextBox24.Focus()
                End If
            Else
                Mensaje("Debe cargar un Cliente")
            End If
        End If
        Me.TxtMoneda32.Text = SaldoCtaCte
        TxtMoneda32.TextoSQL(Me.TxtMoneda32.Text)
        Dim v3 As New frmMensaje
        If Me.cmdGrabar.Enabled Then
            RadioButton2.Checked = True
            TextBox24.Text = "002"
            TextBox24_Validated(Nothing, Nothing)
            If Not avisoCondicion Then TextBox7.Focus()
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim salida As String
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" And Me.cmdGrabar.Enabled = True Then
            Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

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

            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, "") = 0 Then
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
                    While dr.Read
                        numero = (dr.Item("ultimo")) + 1
                        nomImpresora = dr.Item("impresora")
                        serie = dr.Item("SERIE")
                        fechainciovalidez = dr.Item("INICIOVALIDEZTIMBRADO")
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox4.Text = numero
                        End If
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try

            If TextBox4.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then TextBox4.Text = numSucursalPertenece & NroTimbrado & TextBox4.Text.PadLeft(7, "0"c)


            salida = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo)
            If salida <> "0" Then
                If CDate(TextBox5.Text.Trim) > CDate(salida) And salida <> "" Then

                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                    TextBox4.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("Debe definir una fecha de validez del Timbrado")
            End If

            If TextBox4.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            If Me.cmdGrabar.Text = "&Grabar" Then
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
            If (TextBox3.Text.Trim.Length) = 0 Then
                Mensaje("Debe ingresar el Tipo de Comprobante")
                Exit Sub
            End If
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, "")
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            Else
                TextBox3.Tag = codcompro
                Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If Me.TextBox4.Text.Length > 0 Then
                    Dim varNumComprobante As Long
                    Dim vartipcompro As Long = TextBox3.Tag
                    varNumComprobante = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", TextBox4.Text, EmpCodigo & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  and CODCOMPROBANTE = " & vartipcompro & " ", "")
                    If varNumComprobante = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = varNumComprobante
                            If Me.cmdGrabar.Enabled = True Then
                                MessageBox.Show("Comprobante ya existe para este Año." & vbNewLine & "Verifique Rango de Comprobante.")
                                TextBox4.Focus()
                            End If
                            Exit Sub
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If Me.TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                Dim varcodcompro As Long
                Dim varNumComprobante As Long
                varcodcompro = TextBox3.Tag
                Me.TextBox4.Text = Me.TextBox4.Text.ToUpper
                varNumComprobante = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & varcodcompro & " ", "")
                TextBox1.Text = varNumComprobante
                If varNumComprobante = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                    Exit Sub
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    Call CargarDetalle()
                    saldocliente()
                End If
            End If

        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Moneda")
                Exit Sub
            End If
            Me.Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, "")
            Dim des As String
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                des = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Me.Label21.Text = des

                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If Me.cmdGrabar.Enabled = True Then

            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Ruta")
                Exit Sub
            Else
                If TextBox20.Text.Trim <> "001" Then
                    If detVentas.Rows.Count <> 0 Then
                        If codpresuX = 0 Then TxtMoneda17.Text = 0
                        TxtMoneda17_Validated(Nothing, Nothing)
                    Else
                        If codpresuX = 0 Then TxtMoneda17.Text = 0
                    End If
                Else
                    TxtMoneda17.ReadOnly = False
                End If
            End If


            Me.Label36.Text = ""
            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo, "")
            Dim des As String
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                des = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                Me.Label36.Text = des
            End If
        End If
    End Sub


End Class
End Namespace
