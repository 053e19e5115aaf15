Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form


#Region "EVENTOS DE CONTROLES"

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TxtTipoComprobante.Validated
        Dim existeCPM As Short = 0
        If PCElectronico = True Then
            If TxtTipoComprobante.Text.Trim.Length > 0 Then
                If TxtTipoComprobante.Text.Trim.Substring(0, 1) <> "F" Then
                    TxtTipoComprobante.Text = "F" & TxtTipoComprobante.Text
                End If
            End If
        End If

        Mensaje(sentfuncion.validacion_codigo_tabla_dependiente(CmdGrabar, TxtTipoComprobante, LblTipoComprobante, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If TxtTipoComprobante.Text <> "" Then

            ' ''BUSCAMOS EL ULTIMO NUMERO DE LA AUTORIZACION DE IMPRESION 
            ' ''PARA RECUPERAR EL NUMERO DE LA MAQUNA PARA EL TIPO DE COMPROBANTE 
            numcompro = sentfuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina2 & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")
            codcompro = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
                Exit Sub
            End If

            Timbrado = sentVentas.recuperarTimbrado(TxtSucursal.Tag, codcompro, IpMaquina2, EmpCodigo)
            ModalidadPago = sentfuncion.Descripcion_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TxtTipoComprobante.Tag, EmpCodigo, True).ToString
            nomImpresora = ""
            Dim objComprobante As New SentComprobante.Comprobante
            Try
                If objComprobante.ValidarComprobante(TxtTipoComprobante.Tag, IpMaquina) = True Then
                    'recuperamos la IP final para facturar.
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
                    IpMaquinafinal = IpMaquina2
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
                        numero = dr("ultimo") + 1
                        nomImpresora = dr("impresora")
                        nomImpresora2 = dr("impresora2")
                        rango1 = dr("rango1")
                        rango2 = dr("rango2")
                        existeCPM = dr("compararfecha")
                        If CmdGrabar.Enabled Then
                            TxtNumVenta.Text = SucursalTimbrado & PuntoExpedicion & numero.PadLeft(7, "0")

                            '//debemos desactivar el tipo de comprobante para esta maquina para que no sea utilizada para operar 2 veces a la vez.
                            If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                                Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                                TxtTipoComprobante.Tag = 0
                                TxtTipoComprobante.Text = ""
                                LblTipoComprobante.Text = ""
                                TxtTipoComprobante.Focus()
                                Exit Sub
                            End If

                            If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TxtTipoComprobante.Tag, UsuCodigo, 1) = False Then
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
                    Throw
                Finally
                    dr.Close()

                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                numero = ""
                nomImpresora = ""
                TxtNumVenta.Text = ""
                TxtTipoComprobante.Focus()
                Exit Sub
            End Try


            If TxtNumVenta.Text = "" Then
                Mensaje("Ingrese un número para la facturación")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
                Exit Sub
            End If

            If numero < Val(rango1) Or numero > Val(rango2) Then
                Mensaje("Número fuera de rango ")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                numero = ""
                nomImpresora = ""
                TxtNumVenta.Text = ""
                TxtTipoComprobante.Focus()
                Exit Sub
            End If

            If existeCPM = 1 Then
                Mensaje("Verificar fecha de fin de validez para la máquina " & IpMaquina2)
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                LblTipoComprobante.Text = ""
                numero = ""
                nomImpresora = ""
                TxtNumVenta.Text = ""
                TxtTipoComprobante.Focus()
                Exit Sub
            End If

            'nos traemos los datos de la empresa...
            Traerdatosempresa()

            If Timbrado = "" Then
                Mensaje("Verificar timbrado")
            End If

            If PCElectronico = True Then
                nroserie = sentfuncion.Descripcion_Tabla("SERIE", "DETPC", "CODSUCURSAL = " & TxtSucursal.Tag & " And IP = '" & IpMaquina2 & "' AND CODCOMPROBANTE", codcompro, EmpCodigo, True)
            End If

        Else
            Mensaje("No existe tipo de comprobante")
            TxtTipoComprobante.Focus()
        End If

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TxtNumVenta.Validated
        Dim cod As Long

        '*** VALIDA QUE EL COMPROBANTE DE VENTA NO SE ENCUENTRE REPETIDO ***
        '*******************************************************************
        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Then
                If TxtNumVenta.Text = "" Then
                    Mensaje("Ingresar numero de comprobante")
                    TxtTipoComprobante.Focus()
                    Exit Sub
                End If
                If SucursalTimbrado <> vb.Left(TxtNumVenta.Text.Trim, 3) Then
                    Mensaje("El número de sucursal de la factura no corresponde a su sucursal")
                    TxtNumVenta.Focus()
                    Exit Sub
                End If
                If PuntoExpedicion <> vb.Mid(TxtNumVenta.Text.Trim, 4, 3) Then
                    Mensaje("El punto de expedición de la factura no corresponde a su máquina")
                    TxtNumVenta.Focus()
                    Exit Sub
                End If
                If TxtNumVenta.Text.Length > 0 Then
                    cod = sentfuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TxtNumVenta.Text, EmpCodigo & " /*AND FECHAVENTA = '" & TxtFechaVenta.Text & "'*/ AND NROTIMBRADO= '" & Timbrado & "' AND codsucursal = " & TxtSucursal.Tag &
                                                            " AND ESTADO <> 5 and codcomprobante  in (SELECT D.CODCOMPROBANTE FROM DETPC D, TIPOCOMPROBANTE T WHERE T.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                                            "AND IP = '" & IpMaquina & "' " &
                                                            "AND T.VENTAS = 1) ", True)
                    Dim tipoventa As Integer = 0
                    tipoventa = sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", cod, EmpCodigo, True)
                    If cod = 0 Then ' Comprueba si existe la numeración en la Base en caso de no existir continua con la carga,caso contrario avisa que ya existe


                        If Val(vb.Mid(TxtNumVenta.Text.Trim, 7)) < Val(rango1) Or Val(vb.Mid(TxtNumVenta.Text.Trim, 7)) > Val(rango2) Then
                            Mensaje("Numero fuera del rango para el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina2 & " !!!")
                            TxtTipoComprobante.Tag = 0
                            TxtTipoComprobante.Text = ""
                            LblTipoComprobante.Text = ""
                            numero = ""
                            nomImpresora = ""
                            TxtNumVenta.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        End If
                        Mensaje("Codigo nuevo")


                    Else
                        TxtCodventa.Text = cod
                        tipoventa = sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", cod, EmpCodigo, True)
                        If tipoventa = 1 And Tipoventaneta = 0 Then ''para bloquear carga de comprobantes con otro tipo de precio d ventas
                            Mensaje("Esta Venta es de tipo precio neto")
                            TxtTipoComprobante.Text = ""
                            TxtNumVenta.Text = ""
                            LblTipoComprobante.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        End If
                        If tipoventa = 0 And Tipoventaneta = 1 Then ''para bloquear carga de comprobantes con otro tipo de precio d ventas
                            Mensaje("Esta Venta es de tipo precio neto")
                            TxtTipoComprobante.Text = ""
                            TxtNumVenta.Text = ""
                            LblTipoComprobante.Text = ""
                            TxtTipoComprobante.Focus()
                            Exit Sub
                        End If

                        Mensaje("Comprobante ya Existe..!!!")
                        HabilitarBotones()
                        AsignarDataBindsBuscar(TxtCodventa.Text)

                        CargarDatos = True
                        Saldocliente()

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
                    Exit Sub
                End If
                Dim codVenta As Long
                TxtNumVenta.Text = TxtNumVenta.Text.ToUpper
                codVenta = sentfuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TxtNumVenta.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TxtTipoComprobante.Tag & " ", True)

                TxtCodventa.Text = codVenta


                facneta = sentfuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                If facneta = 1 And Tipoventaneta = 0 Then ''para bloquear carga de comprobantes con otro tipo de precio d ventas
                    Mensaje("Esta Venta es de tipo precio neto")
                    TxtTipoComprobante.Text = ""
                    TxtNumVenta.Text = ""
                    LblTipoComprobante.Text = ""
                    TxtTipoComprobante.Focus()
                    Exit Sub
                End If
                If facneta = 0 And Tipoventaneta = 1 Then ''para bloquear carga de comprobantes con otro tipo de precio d ventas
                    Mensaje("Esta Venta es de tipo precio neto")
                    TxtTipoComprobante.Text = ""
                    TxtNumVenta.Text = ""
                    LblTipoComprobante.Text = ""
                    TxtTipoComprobante.Focus()
                    Exit Sub
                End If

                If codVenta = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else

                    HabilitarBotones()
                    AsignarDataBindsBuscar(TxtCodventa.Text)
                    CargarDatos = True
                    Saldocliente()
                End If


            End If


        End If

        If GroupPresupuesto.Visible = True Then
            TxtCliente.ReadOnly = True  '' habilitar cuando carga de presupuesto aprobado ClientePresupuestoAprobado
        Else
            TxtCliente.ReadOnly = False  '' habilitar cuando carga de presupuesto aprobado 
        End If

    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TxtMonedaPrincipal.Validated
        If CmdGrabar.Enabled = True Then

            Dim num As Long
            Dim des As String
            LblMonedaPrincipal.Text = ""
            num = sentfuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)
            TxtMonedaPrincipal.Tag = num
            If TxtMonedaPrincipal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TxtMonedaPrincipal.Focus()
            Else
                des = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)
                LblMonedaPrincipal.Text = des
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If


        End If
    End Sub

#End Region

#Region "FUNCIONES PROPIAS"

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim dtsMoneda As DataSet = New DataSet()

            dtsMoneda = sentfuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            'moneda
            TxtMonedaPrincipal.DataBindings.Clear()
            LblMonedaPrincipal.DataBindings.Clear()
            LblMonedaPrincipal.DataBindings.Add(New Binding("Text", dtsMoneda, "Table.DESMONEDA"))
            TxtMonedaPrincipal.DataBindings.Add(New Binding("Text", dtsMoneda, "Table.NUMMONEDA"))
            TxtMonedaPrincipal.DataBindings.Add(New Binding("Tag", dtsMoneda, "Table.CODMONEDA"))
            codmoneda = TxtMonedaPrincipal.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try

    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try

            TxtMonedaPrincipal.Text = "DL"
            TxtMonedaPrincipal.Tag = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim(), EmpCodigo, True)
            LblMonedaPrincipal.Text = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim(), EmpCodigo, True)
            codmoneda = TxtMonedaPrincipal.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try

    End Sub

    Private Function MonedaCotizacion() As Boolean
        Dim fechasql As Date
        Try

            Dim dt As DataTable = New DataTable

            fechasql = DateTime.Parse(TxtFechaVenta.Text.Trim())
            dt = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, TxtMonedaPrincipal.Tag, fechasql.ToString("dd/MM/yyyy"))
            '*COTIZACION 1*
            TxtCotizacion1.DataBindings.Clear()
            TxtCotizacion2.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            RbCotizacion2Venta.DataBindings.Clear()
            RbCotizacion1Compra.DataBindings.Clear()
            RbCotizacion1Venta.DataBindings.Clear()
            RbCotizacion2Compra.DataBindings.Clear()

            RbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dt, "Cotizacion1Venta"))
            RbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dt, "Cotizacion1Compra"))

            RbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dt, "Cotizacion2Venta"))
            RbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dt, "Cotizacion2Compra"))


            RbCotizacion1Venta.Checked = True
            TxtCotizacion1.Text = RbCotizacion1Venta.Tag
            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)

            RbCotizacion2Venta.Checked = True
            TxtCotizacion2.Text = RbCotizacion2Venta.Tag
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)


            TextBox15.DataBindings.Add(New Binding("Tag", dt, "MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dt, "MONEDA2"))

        Catch ex As Exception
            TxtCotizacion1.Text = ""
            TxtCotizacion2.Text = ""
            Mensaje(ex.Message)
            Return False
        Finally

        End Try

        If TxtCotizacion1.Text.Length = 0 Or TxtCotizacion2.Text.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & fechasql.ToString("dd/MM/yyyy") & " , por favor ingrese una")
            Return False
        End If

        Return True
    End Function

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dt As DataTable = New DataTable

        dt = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, moneda, TxtFechaVenta.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dt, "Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dt As DataTable = sentfuncion.Moneda_Cotizacion_DT(EmpCodigo, TxtProductoDescripcion.Tag, TxtFechaVenta.Text)
        If dt.Rows.Count > 0 Then
            TxtMoneda15.Text = dt.Rows(0)("Cotizacion1Venta")
        Else
            Mensaje("No se pudieron recuperar datos de la cotización de venta del producto")
        End If

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalMoneda()
        Dim AcepDecimales2 As Integer ''0=NO,1=SI
        AcepDecimales2 = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text, EmpCodigo, True)

        If AcepDecimales2 = 0 Then
            canDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0

        Else
            canDecimales = CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = 5
            TxtMoneda18.TxtMonedaDecimales = 5

        End If
        DecimalesSet2 = canDecimales

        ''/***DETALLE**************
        TxtProductoPrecio.TxtMonedaDecimales = canDecimales
        TxtDetalleExenta.TxtMonedaDecimales = canDecimales
        TxtDetalleGravada.TxtMonedaDecimales = canDecimales

        TxtSubTotalExenta.TxtMonedaDecimales = canDecimales
        TxtSubTotalGravada.TxtMonedaDecimales = canDecimales
        TxtTotal.TxtMonedaDecimales = canDecimales
        TxtTotalDescuento.TxtMonedaDecimales = canDecimales
        TxtTotalIva.TxtMonedaDecimales = canDecimales
        TxtTotalFactura.TxtMonedaDecimales = canDecimales
        TxtTotalAnticipo.TxtMonedaDecimales = canDecimales

        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales

        FormatoDecimales = "{0:N" & canDecimales & "}"

    End Sub

    Public Sub DecimalCotizacion()
        'COTIZACION
        Dim AcepDecimales As Boolean ''0=NO,1=SI
        AcepDecimales = sentfuncion.DecimalPrincipal(EmpCodigo)
        If AcepDecimales = True Then
            TxtCotizacion1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtCotizacion2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtCotizacion1.TxtMonedaDecimales = 0
            TxtCotizacion2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()

        Dim AcepDecimal = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TxtProductoDescripcion.Tag, EmpCodigo, True)
        If AcepDecimal = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda30.TxtMonedaDecimales = 5

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0

        End If

    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        Dim AcepDecimales = sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo, True)
        If AcepDecimales = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0

        End If
    End Sub


#End Region

End Class
End Namespace
