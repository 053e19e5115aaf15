Option Compare Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports MetroFramework
Imports Funcion.Funcion
Imports stock.FuncionesImportacion
Imports System.Drawing.Printing
Imports stock.FuncionesAsiento
Imports stock.FuncionesCuentas
Imports stock.FuncionesIdioma
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TxtTipoComprobante.Validated
        Dim compa As Int16 = 0
        If PCElectronico Then
            If TxtTipoComprobante.Text.Length > 0 Then
                If TxtTipoComprobante.Text.Trim.Substring(0, 1) <> "F" Then
                    TxtTipoComprobante.Text = "F" & TxtTipoComprobante.Text
                End If
            End If
        End If
        Mensaje(sentfuncion.validacion_codigo_tabla_dependiente(CmdGrabar, TxtTipoComprobante, LblTipoComprobante, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TxtTipoComprobante.Text <> "" Then
            numcompro = sentfuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Principal.IpMaquina2 & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")
            codcompro = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
            Else
                Timbrado = sentVentas.recuperarTimbrado(TxtSucursal.Tag, codcompro, IpMaquina2, EmpCodigo)
                ModalidadPago = sentfuncion.Descripcion_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TxtTipoComprobante.Tag, EmpCodigo, True)
                nomImpresora = ""
                Dim ca As New SentComprobante.Comprobante

                Try
                    If ca.ValidarComprobante(TxtTipoComprobante.Tag, Principal.IpMaquina) Then
                        dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
                        IpMaquinafinal = Principal.IpMaquina2
                    Else
                        Mensaje("No existe tipo de comprobante para esta IP")
                        TxtTipoComprobante.Tag = 0
                        TxtTipoComprobante.Text = ""
                        LblTipoComprobante.Text = ""
                        TxtTipoComprobante.Focus()
                        Exit Sub
                    End If
                    Try
                        While dr.Read
                            numero = dr.Item("ultimo") + 1
                            nomImpresora = dr.Item("impresora")
                            nomImpresora2 = dr.Item("impresora2")
                            rango1 = dr.Item("rango1")
                            rango2 = dr.Item("rango2")
                            compa = dr.Item("compararfecha")
                            If cmdgrabar.enabled = True Then
                                TxtNumVenta.Text = SucursalTimbrado & PuntoExpedicion & numero.PadLeft(7, "0")
                                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                                    TxtTipoComprobante.Tag = 0
                                    TxtTipoComprobante.Text = ""
                                    LblTipoComprobante.Text = ""
                                    TxtTipoComprobante.Focus()
                                    Exit Sub
                                End If
                                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, CLng(TxtTipoComprobante.Tag), UsuCodigo, 1) = False Then
                                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                                    TxtTipoComprobante.Tag = 0
                                    TxtTipoComprobante.Text = ""
                                    LblTipoComprobante.Text = ""
                                    TxtTipoComprobante.Focus()
                                    Exit Sub
                                End If
                            End If
                        End While
                    Catch ex As Exception
                        Mensaje(ex.Message)
                        numero = ""
                        nomImpresora = ""
                        TxtNumVenta.Text = ""
                    Finally
                        dr.Close()
                    End Try

                Catch ex As Exception
                    Mensaje(ex.Message)
                    numero = ""
                    nomImpresora = ""
                    TxtNumVenta.Text = ""
                End Try
                If TxtNumVenta.Text = "" Then
                    Mensaje("Ingrese un número para la facturación")
                    TxtTipoComprobante.Tag = 0
                    TxtTipoComprobante.Text = ""
                    LblTipoComprobante.Text = ""
                    TxtTipoComprobante.Focus()
                Else
                    If numero < Val(rango1) Or numero > Val(rango2) Then
                        Mensaje("Número fuera de rango ")
                        TxtTipoComprobante.Tag = 0
                        TxtTipoComprobante.Text = ""
                        LblTipoComprobante.Text = ""
                        numero = ""
                        nomImpresora = ""
                        TxtNumVenta.Text = ""
                        TxtTipoComprobante.Focus()
                    Else
                        If compa = 1 Then
                            Mensaje("Verificar fecha de fin de validez para la máquina " & Principal.IpMaquina2)
                            TxtTipoComprobante.Tag = 0
                            TxtTipoComprobante.Text = ""
                            LblTipoComprobante.Text = ""
                            numero = ""
                            nomImpresora = ""
                            TxtNumVenta.Text = ""
                            TxtTipoComprobante.Focus()
                        Else
                            Traerdatosempresa()
                            If Timbrado = "" Then
                                Mensaje("Verificar timbrado")
                            End If
                            If PCElectronico Then
                                nroserie = sentfuncion.Descripcion_Tabla("SERIE", "DETPC", "CODSUCURSAL = " & TxtSucursal.Tag & " And IP = '" & Principal.IpMaquina2 & "' AND CODCOMPROBANTE", CStr(codcompro), EmpCodigo, True)
                            End If
                        End If
                    End If
                End If
            End If
        Else
            Mensaje("No existe tipo de comprobante")
            TxtTipoComprobante.Focus()
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TxtNumVenta.Validated
        Dim codi As Long
        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Then
                If TxtNumVenta.Text = "" Then
                    Mensaje("Ingresar numero de comprobante")
                    TxtTipoComprobante.Focus()
                    Exit Sub
                Else
                    'verificar que el número de factura, corresponda a su sucursal, según la IP de su máquina
                    If TxtNumVenta.Text.Trim().Length < 6 OrElse SucursalTimbrado <> TxtNumVenta.Text.Trim().Substring(0, 3) Then
                        Mensaje("El número de sucursal de la factura no corresponde a su sucursal")
                        TxtNumVenta.Focus()
                        Exit Sub
                    End If

                    If PuntoExpedicion <> TxtNumVenta.Text.Trim().Substring(3, 3) Then
                        Mensaje("El punto de expedición de la factura no corresponde a su máquina")
                        TxtNumVenta.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Then
                If TxtNumVenta.Text.Length > 0 Then
                    codi = sentfuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TxtNumVenta.Text, EmpCodigo & " /*AND FECHAVENTA = '" + TxtFechaVenta.Text + "'*/ AND NROTIMBRADO= '" + Timbrado + "' AND codsucursal = " & TxtSucursal.Tag & " AND ESTADO <> 5 and codcomprobante  in (SELECT D.CODCOMPROBANTE FROM DETPC D, TIPOCOMPROBANTE T WHERE T.CODCOMPROBANTE = D.CODCOMPROBANTE " & "AND IP = '" + IpMaquina + "' " & "AND T.VENTAS = 1) ", True)
                    Dim tipoven As Integer = 0
                    tipoven = CInt(sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codi, EmpCodigo, True))
                    If codi = 0 Then
                        If numero < Val(rango1) Or numero > Val(rango2) Then
                            Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & Principal.IpMaquina2 & " !!!")
                            TxtTipoComprobante.Tag = 0
                            TxtTipoComprobante.Text = ""
                            LblTipoComprobante.Text = ""
                            numero = ""
                            nomImpresora = ""
                            TxtNumVenta.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        Else
                            Mensaje("Codigo nuevo")
                        End If
                    Else
                        TxtCodventa.Text = codi
                        tipoven = CInt(sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codi, EmpCodigo, True))
                        If tipoven = 1 And tipoventaneta = 0 Then
                            Mensaje("Esta Venta es de tipo precio neto")
                            TxtTipoComprobante.Text = ""
                            TxtNumVenta.Text = ""
                            LblTipoComprobante.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        Else
                            If tipoven = 0 And tipoventaneta = 1 Then
                                Mensaje("Esta Venta es de tipo precio neto")
                                TxtTipoComprobante.Text = ""
                                TxtNumVenta.Text = ""
                                LblTipoComprobante.Text = ""
                                TxtTipoComprobante.Focus()
                                Exit Sub
                            Else
                                Mensaje("Comprobante ya Existe..!!!")
                                HabilitarBotones()
                                AsignarDataBindsBuscar(TxtCodventa.Text)
                                CargarDatos = True
                                Saldocliente()
                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TxtNumVenta.Focus()
                End If
            End If
        Else
            If TxtNumVenta.Text.Length > 0 Then
                If TxtTipoComprobante.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TxtTipoComprobante.Focus()
                Else
                    TxtNumVenta.Text = TxtNumVenta.Text.ToUpper()
                    Dim codi1 As Long = sentfuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TxtNumVenta.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TxtTipoComprobante.Tag & " ", True)
                    TxtCodventa.Text = codi1
                    facneta = CInt(sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codi1, EmpCodigo, True))
                    If facneta = 1 And tipoventaneta = 0 Then
                        Mensaje("Esta Venta es de tipo precio neto")
                        TxtTipoComprobante.Text = ""
                        TxtNumVenta.Text = ""
                        LblTipoComprobante.Text = ""
                        TxtTipoComprobante.Focus()
                        Exit Sub
                    Else
                        If facneta = 0 And tipoventaneta = 1 Then
                            Mensaje("Esta Venta es de tipo precio neto")
                            TxtTipoComprobante.Text = ""
                            TxtNumVenta.Text = ""
                            LblTipoComprobante.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        End If
                    End If

                    If codi1 = 0 Then 'Comprobante No Existe
                        Mensaje("Comprobante no Existe!!!")
                    Else
                        HabilitarBotones()
                        AsignarDataBindsBuscar(TxtCodventa.Text)
                        CargarDatos = True
                        Saldocliente()
                    End If
                End If
            End If
        End If
        If GroupPresupuesto.Visible Then
            TxtCliente.ReadOnly = True
        Else
            TxtCliente.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TxtMonedaPrincipal.Validated
        If CmdGrabar.Enabled = True Then
            LblMonedaPrincipal.Text = ""
            TxtMonedaPrincipal.Tag = sentfuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)
            If TxtMonedaPrincipal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TxtMonedaPrincipal.Focus()
            Else
                Dim descm As String = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)
                LblMonedaPrincipal.Text = descm
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim da As New DataSet
            da = sentfuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TxtMonedaPrincipal.DataBindings.Clear()
            LblMonedaPrincipal.DataBindings.Clear()
            LblMonedaPrincipal.DataBindings.Add(New Binding("Text", da, "Table.DESMONEDA"))
            TxtMonedaPrincipal.DataBindings.Add(New Binding("Text", da, "Table.NUMMONEDA"))
            TxtMonedaPrincipal.DataBindings.Add(New Binding("Tag", da, "Table.CODMONEDA"))
            codmoneda = CLng(TxtMonedaPrincipal.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TxtMonedaPrincipal.Text = "DL"
            TxtMonedaPrincipal.Tag = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            LblMonedaPrincipal.Text = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            codmoneda = CLng(TxtMonedaPrincipal.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try
    End Sub
    Private Function MonedaCotizacion() As Boolean
        Dim fecha As Date
        Try
            Dim da As New DataTable
            fecha = Date.Parse(TxtFechaVenta.Text.Trim)
            da = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, TxtMonedaPrincipal.Tag, fecha.ToString("dd/MM/yyyy"))

            TxtCotizacion1.DataBindings.Clear()
            TxtCotizacion2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            RbCotizacion2Venta.DataBindings.Clear()
            RbCotizacion1Compra.DataBindings.Clear()
            RbCotizacion1Venta.DataBindings.Clear()
            RbCotizacion2Compra.DataBindings.Clear()

            RbCotizacion1Venta.DataBindings.Add(New Binding("Tag", da, "Cotizacion1Venta"))
            RbCotizacion1Compra.DataBindings.Add(New Binding("Tag", da, "Cotizacion1Compra"))
            RbCotizacion2Venta.DataBindings.Add(New Binding("Tag", da, "Cotizacion2Venta"))
            RbCotizacion2Compra.DataBindings.Add(New Binding("Tag", da, "Cotizacion2Compra"))

            RbCotizacion1Venta.Checked = True
            TxtCotizacion1.Text = RbCotizacion1Venta.Tag
            TxtCotizacion1.TextoSQL(TxtCotizacion1.text)

            RbCotizacion2Venta.Checked = True
            TxtCotizacion2.Text = RbCotizacion2Venta.Tag
            TxtCotizacion2.TextoSQL(TxtCotizacion2.text)

            TextBox15.DataBindings.Add(New Binding("Tag", da, "MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", da, "MONEDA2"))

        Catch ex As Exception
            TxtCotizacion1.Text = ""
            TxtCotizacion2.Text = ""
        Finally

        End Try
        If TxtCotizacion1.Text.Length = 0 Or TxtCotizacion2.Text.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & fecha.ToString("dd/MM/yyyy") & " , por favor ingrese una")
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub CotizacionMonedaPrecio(moneda As Long)
        Dim da As New DataTable
        da = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, moneda, TxtFechaVenta.Text)

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", da, "Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Sub CotizacionMonedaProducto()
        Dim da As New DataTable
        da = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, CLng(TxtProductoDescripcion.Tag), TxtFechaVenta.Text)
        If da.Rows.Count > 0 Then
            TxtMoneda15.Text = da.Rows(0)("Cotizacion1Venta")
        Else
            Mensaje("No se pudieron recuperar datos de la cotización de venta del producto")
        End If
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Sub DecimalMoneda()
        Dim deci As Integer = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)
        If deci = 0 Then
            canDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
            TxtMoneda30.TxtMonedaDecimales = 5
            TxtMoneda18.TxtMonedaDecimales = 5
        End If
        DecimalesSet2 = canDecimales
        TxtProductoPrecio.TxtMonedaDecimales = canDecimales
        TxtDetalleExenta.TxtMonedaDecimales = canDecimales
        TxtDetalleGravada.TxtMonedaDecimales = canDecimales
        TxtSubTotalExenta.TxtMonedaDecimales = canDecimales
        TxtSubTotalGravada.TxtMonedaDecimales = canDecimales
        TxtTotal.TxtMonedaDecimales = canDecimales
        TxtTotalDescuento.TxtMonedaDecimales = canDecimales
        TxtTotalIva.TxtMonedaDecimales = canDecimales
        TxtTotalFactura.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales
        FormatoDecimales = "{0:N" & canDecimales & "}"
    End Sub
    Sub DecimalCotizacion()
        If sentfuncion.DecimalPrincipal(EmpCodigo) Then
            TxtCotizacion1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtCotizacion2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtCotizacion1.TxtMonedaDecimales = 0
            TxtCotizacion2.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalCotizacionProducto()
        Dim deci As Boolean = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TxtProductoDescripcion.Tag, EmpCodigo, True)
        If deci = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda30.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalPrecio(moneda As Long)
        Dim deci As Boolean = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo, True)
        If deci = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
End Class
End Namespace
