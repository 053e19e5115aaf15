Imports Funcion.Validar
Imports BD.Persistencia
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form


    Private Sub ControlLista()
        Try
            Dim CTipo As String = ""
            CTipo = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TipoCliDescuento, EmpCodigo)

            If Val(TextBox2.Tag) <> CLIENTESGENERALES Then
                If SucDescuento = TextBox17.Text.Trim And RadioButton1.Checked Then
                    If TipoCliDescuento <> "0" Then
                        If TextBox11.Text <> CTipo Then
                            If Val(TxtMoneda12.TxtMonedaBase) >= Val(LimiteDescuento) Then
                                TextBox11.Text = CTipo
                                MsgBox("El cliente ha llegado a los " + LimiteDescuento + " Gs. Se aplicaran los descuentos!", MsgBoxStyle.OkOnly, "Descuentos!!!")
                                For i As Integer = 0 To detVentas.Rows.Count - 1 Step 1


                                    Dim VIproducto As String = detVentas.Rows(i).Item("CODPRODUCTO")
                                    Dim VIcodTipo As String = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", CTipo, EmpCodigo)

                                    Dim VIprecioVenta As String = funcion.Descripcion_Tabla("PRECIOVENTA", "PRECIO", "CODPRODUCTO = " & detVentas.Rows(i).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODTIPOCLIENTE ", CTipo, EmpCodigo)

                                    If VIprecioVenta <> "0" Then
                                        Linea = i + 1
                                        CargarLinea()
                                        TextBox9_Validated(Nothing, Nothing)
                                        MakeDataSet()
                                    Else
                                        Linea = i + 1
                                    End If

                                Next
                                dgDetalle.DataSource = detVentas
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                            End If
                        Else
                            Dim CTipos As String = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo)
                            If Val(TxtMoneda12.TxtMonedaBase) < Val(LimiteDescuento) Then
                                TextBox11.Text = CTipos

                                For i As Integer = 0 To detVentas.Rows.Count - 1 Step 1
                                    Linea = i + 1
                                    CargarLinea()
                                    TextBox9_Validated(Nothing, Nothing)
                                    MakeDataSet()
                                Next
                                dgDetalle.DataSource = detVentas
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "Modulos Monedas"


    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


    Public Sub DecimalMoneda()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE

        End If

        'Todos los que usan la moneda
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub

    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            'Cotizacion de Monedas por Producto
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            'Cotizacion de Monedas por Producto
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        txtPrecio.TxtMonedaDecimales = 5
    End Sub
#End Region

    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim dt As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODIVA"))
            dt = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dt As New DataTable
            dt = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If

        End Try

    End Sub

    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = CDec(diasVencimiento)
            cantidadcuotas = 0
        Else
            cantidadcuotas = CDec(diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = CDec(diasVencimiento)
                cantidadcuotas = 0
            End If
        End If
    End Sub

    Private Sub Nuevo()
        ConfiguracionVenta()

        If IpMaquina.Equals("014") Or IpMaquina.Equals("015") Then
            Principal.MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else
            If UsuNivel = 3 Then
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If
        End If

        If Principal.CONTROLLIMITE = 0 Then
            Label49.Visible = False
            Label48.Visible = False
            Label47.Visible = False
            Label46.Visible = False
            TxtMoneda36.Visible = False
            TxtMoneda37.Visible = False
            TxtMoneda38.Visible = False
            TxtMoneda39.Visible = False
        Else
            Label49.Visible = True
            Label48.Visible = True
            Label47.Visible = True
            Label46.Visible = True
            TxtMoneda36.Visible = True
            TxtMoneda37.Visible = True
            TxtMoneda38.Visible = True
            TxtMoneda39.Visible = True
        End If
        limpiar()
        limpiarDetalle()

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        DeshabilitarBotones()
        HabilitarPaneles()

        'Establece textos de botones
        Me.cmdGrabar.Text = "&Grabar"

        TextBox17.Text = codSucursalMinorista.Trim
        TextBox17_Validated(Nothing, Nothing)

        TextBox3.Tag = funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "90", EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "90", EmpCodigo)
        'Validar Cliente
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

        TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL= " & codSucursalPertenece & " AND IP", IpMaquina, EmpCodigo) 'CAMBIO 31-03-2017
        Fecha1.Text = Now.ToShortDateString

        MonedaPredeterminada()
        TextBox6_Validated(Nothing, Nothing)

        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If


        OrdenPrioridad()

        'Cargar usuario
        Label45.Text = UsuDescripcion


        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)

        cmdImportacion.Focus()


    End Sub

End Class
End Namespace
