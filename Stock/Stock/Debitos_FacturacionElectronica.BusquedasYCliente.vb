Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports FacturacionElectronica
Imports System.IO
Imports Emailer
Imports Dte
Imports CrystalDecisions.Shared
Imports System.Xml
Imports LaMarvin.Windows.Forms
Imports System.Data.Sql

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub BuscarProductosUltimo()
        Dim cotmoneda As String
        Dim valorCotizacion As Decimal

        valorCotizacion = CDec(TxtMoneda1.Text)

        If valorCotizacion = 0 Then
            valorCotizacion = 1
        End If
        cotmoneda = valorCotizacion.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim porcentajeiva As String
        Dim valorIva As Decimal

        If CALCIVA = 0 Then
            valorIva = CDec(TxtMoneda19.Text)
        Else
            valorIva = CDec(TxtMoneda22.Text)
        End If

        porcentajeiva = valorIva.ToString(System.Globalization.CultureInfo.InvariantCulture)

        Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", _
        "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", _
        "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", _
        "LTRIM(STR(SUM(PS.CANTIDAD),18," & canDecimalesCantidad & "))", "Cantidad", _
        "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & _
        "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cotmoneda & ") + " & _
        "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & cotmoneda & " * " & porcentajeiva & " /100)," & canDecimales & "),18," & canDecimales & ")) " & _
        "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & porcentajeiva & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "")


        If campo_clave_tablas <> 0 Then
            TextBox9.Text = campo_numero_tablas
            TextBox10.Text = campo_descripcion_tablas
        End If
    End Sub

    Public Sub BuscarXNumero()

        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", _
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", " ISNULL(TC.ELECTRONICO,0) = 1 AND V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "",
            "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")

        If campo_clave_tablas <> 0 Then

            TextBox1.Text = campo_clave_tablas

            AsignarDataBindsBuscar_Debitos(TextBox1.Text)
            CargarDatos = True
            CargarDetalle_Debitos()
            If TextBox4.TextLength = 15 Then
                Cargar_DetVentas()
            End If
            saldocliente()
        End If

    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim bus As New BuscarCodigo()
        Dim fun As New Funcion.Funcion
        Dim res As parametros
        Dim cod As String
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        bus.Text = nombre_tabla 'ponemos el titulo al formulario de busqueda
        bus.ShowDialog()
        If bus.DialogResult = Windows.Forms.DialogResult.OK Then
            res = bus.ResultadoBusqueda
            cod = res.CodBuscar
            campo_clave_tablas = cod 'codigo
        End If
        bus.Dispose()
    End Sub

    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer
        Dim indice As Integer
        Dim filas As Integer
        Dim monto As Decimal
        Dim listaPrecio As Decimal
        Dim precioVentaListado As Decimal = 0
        Dim cotmoneda As Decimal
        Dim cotguaranial As Decimal
        Dim ds As DataSet
        Dim codmoneda As Long
        Dim listaprecioI As Long

        listaprecioI = CODIGO_LISTA

        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")

        indice = 1

        Do While indice <= 5

            filas = detPrecio.Rows.Count - 1

            For i = 0 To filas
                codmoneda = detPrecio.Rows(i)("codmoneda")
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)

                txtPrecio.Text = detPrecio.Rows(i)("precioventa")

                monto = txtPrecio.Text
                listaPrecio = detPrecio.Rows(i)("codlista")

                Select Case indice

                    Case 1
                        'Buscaremos los precio para ese tipo de precio
                        'Si la busqueda tuvo exito no completamos los demas datos ya que ya tenemos lo que buscamos
                        If detPrecio.Rows(i)("codlista") = listaprecioI And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioVentaListado = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                    Case 2

                        If detPrecio.Rows(i)("CODLISTA") = listaprecioI And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioVentaListado = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If

                    Case 3

                        If detPrecio.Rows(i)("CODLISTA") = listaprecioI And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            cotmoneda = TxtMoneda1.Text
                            cotguaranial = TxtMoneda24.Text
                            txtPrecio.Text = Ajuste(monto * cotguaranial / cotmoneda, canDecimales)
                            precioVentaListado = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = listaprecioI And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            cotmoneda = TxtMoneda1.Text
                            cotguaranial = TxtMoneda24.Text
                            txtPrecio.Text = Ajuste(monto * cotguaranial / cotmoneda, canDecimales)
                            precioVentaListado = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If

                    Case 5

                        If detPrecio.Rows(i)("CODLISTA") = listaprecioI Then
                            cotmoneda = TxtMoneda1.Text
                            cotguaranial = TxtMoneda24.Text
                            txtPrecio.Text = Ajuste(monto * cotguaranial / cotmoneda, canDecimales)
                            precioVentaListado = txtPrecio.Text
                            indice = 5
                        End If

                End Select

            Next

            indice += 1

        Loop

        precioventalista = precioVentaListado

        TxtMoneda4.Text = precioVentaListado
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    Private Sub saldoclienteSoloFacturayPagare()

        totalsaldo = 0

        dr = SentSaldoCliente.SaldoFactura(txtCliente.Tag, EmpCodigo)

        While dr.Read()
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()

        dr = SentSaldoCliente.SaldoPagare(txtCliente.Tag, EmpCodigo)

        While dr.Read()
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()

        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub

    Private Sub saldocliente()

        totalsaldo = 0
        totalcheques = 0
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cantidadfactura As Integer
        Dim cantidadpagare As Integer
        dr = SentSaldoCliente.SaldoCliente(txtCliente.Tag, EmpCodigo, TextBox5.Text)
        Do While dr.Read()
            totalsaldo = totalsaldo + dr("saldocliente")
            totalcheques = totalcheques + dr("saldocheque")
            vencimientofactura = dr("vencimientofactura")
            vencimientopagare = dr("vencimientopagare")
            cantidadfactura = dr("cuentafactura")
            cantidadpagare = dr("cuentapagare")

        Loop
        dr.Close()

        If cantidadpagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cantidadfactura > 0 Then
            If minimafecha <> "" Then
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If

        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        Dim letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(letras, Chr(car)) = 0 Then
            car = 0
        Else
            If car = 13 Then
                txtTipoComprobante.Focus()
                TextBox24_Validated(Nothing, Nothing)
                GroupBox4.Focus()
                RadioButton1.Focus()
            End If
            If car = 42 And txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = campo_clave_tablas
                    txtNumSucursal.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If car = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If cmdGrabar.Enabled = True Then
            If txtNumSucursal.Text.Length = 0 Then
                Exit Sub
            End If
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Me.txtNumSucursal.Focus()
                Exit Sub
            End If
            lblDescripSuc.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            codSucursalPertenece = Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
            numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
            If numSucursalPertenece = 0 Then
                numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
            End If
        End If
    End Sub

    Public Sub Configuraciones()

        Dim strRutaExe As String
        Dim RutaExeCompleta As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        strRutaExe = RutaExeCompleta.Location
        Dim PathCompleto As String
        PathCompleto = strRutaExe
        PathCompleto = System.IO.Path.GetDirectoryName(strRutaExe)

        Dim File As System.IO.FileInfo
        File = New System.IO.FileInfo(PathCompleto & "\ElriVo.xml")
        Dim DOC As System.Xml.XmlDocument
        DOC = New System.Xml.XmlDocument
        DOC.Load(File.FullName)
        Dim Node As System.Xml.XmlNode
        For Each Node In DOC("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim strRutaExe As String
        Dim RutaExeCompleta As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        strRutaExe = RutaExeCompleta.Location
        Dim PathCompleto As String
        PathCompleto = strRutaExe
        PathCompleto = System.IO.Path.GetDirectoryName(strRutaExe)

        Dim File As System.IO.FileInfo
        File = New System.IO.FileInfo(PathCompleto & "\ElriVo.xml")
        Dim DOC As System.Xml.XmlDocument
        DOC = New System.Xml.XmlDocument
        DOC.Load(File.FullName)
        Dim Node As System.Xml.XmlNode
        For Each Node In DOC("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        DOC.Save(File.FullName)
        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

    End Sub

    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")

            Dim sCod As New DataColumn("Codigo", GetType(String))

            detVentas2.Columns.Add(sCod)

            For m = 1 To detVentas.Rows.Count

                madre = Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                ban = 0

                For fila As Integer = 1 To detVentas2.Rows.Count

                    madretabla = detVentas2.Rows(fila - 1)("Codigo")

                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If

                Next
                If ban = 0 Then
                    Dim nRow As Integer
                    Dim Registro As DataRow
                    nRow = detVentas2.Rows.Count + 1
                    Registro = detVentas2.NewRow
                    detVentas2.Rows.Add(Registro)
                    detVentas2.Rows(nRow - 1)("Codigo") = madre
                End If

            Next
        End If
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MostrarDataGrid()
        Dim Fila As Integer
        Dim oDgc As DataGridCell
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Fila = detCobranza.Rows.Count - 1
                oDgc = New DataGridCell(Fila, 0)
                DgCuotas.CurrentCell = oDgc
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub

    Public Sub CargarCliente()
        Dim bus As New ClienteMostradorSET()
        Dim fun As New Funcion.Funcion
        campo_clave_tablas = "0"
        bus.TextBox2.Text = txtCliente.Text
        bus.TextBox4.Focus()
        bus.ShowDialog()
        If bus.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            txtCliente.Focus()
        End If
        bus.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeasCii As Short = Asc(e.KeyChar)
        If KeasCii = Keys.Enter Then
            TextBox9.Focus()
        End If

        If KeasCii = Keys.None Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

End Class
End Namespace
