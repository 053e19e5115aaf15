Option Compare Text

Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Funcion
Imports System.Xml
Imports System.IO
Imports System.Drawing.Printing
Imports System.Reflection
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports MetroFramework.Controls
Imports FnFE

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Sub Saldocliente()
        Dim vencimientopagare As String = ""
        Dim vencimientofactura As String = ""
        Dim cuentapagare As Integer
        Dim cuentafactura As Integer
        Dim psaldocliente As New SentSaldoCliente.SaldoCliente
        totalsaldo = 0
        dr = psaldocliente.SaldoCliente(TxtCliente.Tag, Principal.EmpCodigo, TxtFechaVenta.Text)
        Do While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If
        TxtSaldoCliente.DataBindings.Clear()
        TxtSaldoCliente.Text = totalsaldo
        TxtSaldoCliente.TextoSQL(TxtSaldoCliente.Text)
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSucursal.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Dim Permitidos As Object
        Permitidos = "abcdefghijklmnÑopqrstuvwxyzABCDEFGHIJKLMNñOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(Permitidos, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtCliente.Focus()
            End If

            If Tecla = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtSucursal.Tag = Campo_clave_tablas
                    TxtSucursal.Text = Campo_numero_tablas
                    LblSucursal.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDescuento.Focus()
            Case Keys.Down
                TxtCliente.Focus()
        End Select
    End Sub
    Private Sub TextBox17_Validated(sender As Object, e As System.EventArgs) Handles TxtSucursal.Validated
        If CmdGrabar.Enabled = True Then
            If TxtSucursal.Text.Length = 0 Then Exit Sub
            LblSucursal.Text = ""
            TxtSucursal.Tag = sentfuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TxtSucursal.Text, Principal.EmpCodigo, True)
            If TxtSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TxtSucursal.Focus()
            Else
                LblSucursal.Text = sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TxtSucursal.Text, Principal.EmpCodigo, True)
            End If
        End If
    End Sub

    Public Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim strResult As String = ensamblado.Location
        Dim DirectorioActual As String = strResult.ToString
        DirectorioActual = System.IO.Path.GetDirectoryName(strResult.ToString())
        Dim ArchivoXML As New FileInfo(DirectorioActual & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(ArchivoXML.FullName)
        Dim N As XmlNode
        For Each N In doc("configuration")("Usuario")
            If N.Name = "add" Then
                If N.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If N.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If N.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Color.FromName(N.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If N.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(N.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub Ventas_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim strResult As String = ensamblado.Location
        Dim DirectorioActual As String = strResult.ToString
        DirectorioActual = System.IO.Path.GetDirectoryName(strResult.ToString())
        Dim ArchivoXML As New FileInfo(DirectorioActual & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(ArchivoXML.FullName)
        Dim N As XmlNode
        For Each N In doc("configuration")("Usuario")
            If N.Name = "add" Then
                If N.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        N.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        N.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If N.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    N.Attributes.GetNamedItem("value").Value = Color1
                End If
                If N.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    N.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(ArchivoXML.FullName)


        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub


    Private Sub TextBox6_TextChanged(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub DgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgDetalle.Scroll
        If CmdGrabar.Enabled = True Then
            TxtProducto.Focus()
        Else
            CmdNuevo.Focus()
        End If
    End Sub


    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim i As Integer = detCobranza.Rows.Count - 1
                Dim celda As New DataGridCell(i, 0)
                DgCuotas.CurrentCell = celda
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub
    Private Sub Panel1_VisibleChanged(sender As Object, e As System.EventArgs) Handles Panel4.VisibleChanged, Panel5.VisibleChanged, Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub
    Sub CargarCliente(ByVal Van As Long)
        Dim CliMostrador As New ClienteMostrador2
        Dim sentfuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        If Van = 0 Then
            Dim Permitidos As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" & "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
            Dim padron As String
            Dim i As Integer
            For i = 0 To TxtCliente.Text.Trim.Length - 1
                padron = TxtCliente.Text.Substring(i, 1)
                If InStr(Permitidos, padron, CompareMethod.Text) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TxtCliente.Focus()
                    Exit Sub
                End If
            Next
            CliMostrador.TextBox2.Text = TxtCliente.Text
            CliMostrador.TextBox4.Focus()
            If CliMostrador.DialogResult = Windows.Forms.DialogResult.OK Then
                TxtCliente_Validated(Nothing, Nothing)
            Else
                TxtCliente.Focus()
            End If
        Else
            CliMostrador.TextBox1.Text = TxtCliente.Text
            CliMostrador.TextBox1.Tag = TxtCliente.Tag
            CliMostrador.TextBox2.ReadOnly = True
            CliMostrador.TextBox4.Enabled = False
            CliMostrador.TextBox17.Enabled = False
            CliMostrador.TextBox7.Enabled = False
            CliMostrador.cmdModificar.Visible = True
            CliMostrador.TextBox6.Focus()
        End If
        CliMostrador.ShowDialog()
        If CliMostrador.DialogResult = Windows.Forms.DialogResult.OK Then
            If TxtCliente.Text <> "" Then
                TxtCliente_Validated(Nothing, Nothing)
            End If
        Else
            TxtCliente.Focus()
        End If
        CliMostrador.Dispose()
    End Sub
    Private Sub TextBox20_Validated(sender As Object, e As System.EventArgs) Handles TxtPresupuesto.Validated
        If CmdGrabar.Enabled = True Then
            If TxtPresupuestoCompro.Tag = 0 Then
                TextBox19_Validated(Nothing, Nothing)
            End If
            If TxtPresupuesto.Text = "" Then
                TxtPresupuestoCompro.ReadOnly = False
                GroupBox2.Enabled = True
                Exit Sub
            End If
            Dim ds As New DataSet
            Dim codMonedaCompro, codMonedaMacro As String
            Dim CodCompro As Long
            CodCompro = TxtPresupuestoCompro.Tag
            existeCompro = 0
            If VentaConAnticipo = 1 Then
                existeCompro = sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TxtPresupuesto.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodCompro & " " & vbCrLf & "AND ISNULL(CONANTICIPO, 0) = " & Math.Abs(Val(VentaConAnticipo)), True)
                Dim CodigoFactura As Long = sentfuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro, Principal.EmpCodigo, True)
                If CodigoFactura = 0 Then
                    existeCompro = 0
                    Mensaje("Este presupuesto no tiene un anticipo facturado")
                Else
                    PorcenAnticipo = sentfuncion.Descripcion_Tabla("isnull(max(PORCENTAJEANTICIPO),'')", "VENTAS", "CODVENTA", CodigoFactura, Principal.EmpCodigo, True).Replace(".", ",")
                End If
            Else
                existeCompro = sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TxtPresupuesto.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodCompro & " AND CODVENTAS IS NULL" & vbCrLf & "AND ISNULL(CONANTICIPO, 0) = " & Math.Abs(Val(VentaConAnticipo)), True)
            End If
            facneta = sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro, Principal.EmpCodigo, True)
            If VentaAnticipo = True Then
            Else
                If ((facneta = 1) And Tipoventaneta = 0) Then
                    Mensaje("Este Presupuesto es de tipo neto")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                    Exit Sub
                End If
                If ((facneta = 0) And Tipoventaneta = 1) Then
                    Mensaje("Este Presupuesto es de tipo bruto")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                    Exit Sub
                End If
            End If
            If existeCompro <> 0 Then
                Dim RemiTotTemp As Integer = sentfuncion.Descripcion_Tabla("isnull(CONREMISION, 0)", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro & "' AND CODEMPRESA = " & Principal.EmpCodigo & " --", Principal.EmpCodigo, True)
                If RemiTotTemp > 0 Then
                    presuParaRemision = sentfuncion.Descripcion_Tabla("isnull(CODREMISION, 0)", "REMISION", "CODPRESUPUESTO", existeCompro & "' AND CODEMPRESA = " & Principal.EmpCodigo & " AND CODVENTA IS NULL --", Principal.EmpCodigo, True)
                    If Val(presuParaRemision) > 0 Then
                        dtRemision.Rows.Clear()
                        dtRemision = sentVentas.dtDetalleRemision2(Principal.EmpCodigo, Val(presuParaRemision))
                        If dtRemision.Rows.Count = 0 Then
                            MsgBox("No se pudo cargar el detalle de la remision asociada, favor verificar")
                            TxtPresupuesto.Focus()
                            Exit Sub
                        End If

                        Tb_numremision.Text = sentfuncion.Descripcion_Tabla("isnull(NUMREMISION, '')", "REMISION", "CODPRESUPUESTO", existeCompro & "' AND CODEMPRESA = " & Principal.EmpCodigo & " AND CODVENTA IS NULL" & " --", Principal.EmpCodigo, True)
                        Tb_numremision.Tag = Val(presuParaRemision)
                        Tb_numremision.Visible = True
                        Label49.Visible = True
                    Else
                        MsgBox("No se ha realizado la remision al presupuesto, favor verificar")
                        TxtPresupuesto.Text = ""
                        TxtPresupuesto.Focus()
                        Tb_numremision.Visible = False
                        Label49.Visible = False
                        Exit Sub
                    End If
                Else
                    presuParaRemision = "0"
                End If
            End If
            If Val(presuParaRemision) > 0 Then
                DgDetalle.Enabled = False
                TxtCantidad.Enabled = False
                TxtDetalleGravada.Enabled = False
                Volcar2.Enabled = False
            Else
                DgDetalle.Enabled = True
                TxtCantidad.Enabled = True
                TxtDetalleGravada.Enabled = True
                Volcar2.Enabled = True
            End If
            If existeCompro = 0 Then
                Mensaje("Este Presupuesto ya fue facturado")
                TxtPresupuesto.Text = ""
                TxtPresupuesto.Focus()
            Else
                TxtCodPresupuesto.Tag = existeCompro
                'VERIFICO SI ES EL MISMO TIPO DE PRECIO QUE EL DEFAULT
                If tipoprecio = sentfuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro, Principal.EmpCodigo, True) Then
                    'VERIFICO LA MONEDA
                    codMonedaCompro = sentfuncion.Validar_Tabla("CODMONEDA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", existeCompro, Principal.EmpCodigo, True)
                    codMonedaMacro = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, Principal.EmpCodigo, True)
                    If codMonedaCompro = codMonedaMacro Then
                        AsignarDataBindsPresupuesto(existeCompro)

                        Dim codvendedorcliente As Integer = 0
                        Dim numVendcliente As String = ""
                        codvendedorcliente = sentfuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
                        numVendcliente = sentfuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, Principal.EmpCodigo, True)
                        If (numVendcliente = "70" And ModalidadPago = 1) Then
                            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                            Call Nuevo()
                            Exit Sub
                        End If
                        If sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, Principal.EmpCodigo, True) = 0 Then
                            CargarDatos = True
                            If VentaAnticipo = False And VentaConAnticipo = 0 Then
                                CargarDetalleVentaDT()
                                TxtProductoPrecio.ReadOnly = True
                            End If
                            Call Saldocliente()
                            LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
                            TxtProducto.Focus()
                        Else
                            Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                            TxtCliente.Focus()
                            Exit Sub
                        End If


                    Else
                        Mensaje("La moneda del Presupuesto no coincide con la moneda predeterminada de la venta ..... Verifique")
                        TxtPresupuesto.Text = ""
                        TxtPresupuesto.Focus()
                        Exit Sub
                    End If
                    If sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, Principal.EmpCodigo, True) = 0 Then
                        CargarDatos = True
                        If VentaAnticipo = False And VentaConAnticipo = 1 Then
                            CargarDetalleVentaDT()
                            TxtProductoPrecio.ReadOnly = True
                        End If
                        LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
                        TxtProducto.Focus()
                    Else
                        Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                        TxtCliente.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("Comprobante de Presupuesto no corresponde al tipo de Cliente en la venta")
                    TxtPresupuesto.Text = ""
                    TxtPresupuesto.Focus()
                End If
            End If
        End If
        If TxtCliente.Text = "9999" Then
        Else
            TxtCliente.ReadOnly = True
        End If
        If TxtCliente.Text.Length <> 0 Then
            Dim segmento As Integer = 0
            segmento = sentfuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, Principal.EmpCodigo, True)
            If segmento = 0 Then
                MsgBox("Debe Asignar un Segmento para continuar con la venta")
                CargarCliente(1)
            Else
            End If
        Else
        End If
    End Sub
End Class
End Namespace
