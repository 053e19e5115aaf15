Imports Funcion.Sistema
Imports Funcion.Campos_Ecom
Imports SentVentas
Imports SentDevolucion
Imports SentSaldoCliente
Imports ZalroRex
Imports SentPagoTarjetas
Imports System.Data.SqlClient
Imports SentDetallePc

Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    Dim Color1 As String
    Dim Color2 As String
    Dim dr As SqlDataReader
    Dim drVentas As SqlDataReader
    Dim precioventalista As Decimal
    Dim canventa As Decimal
    Dim encontro As Integer
    Dim existeVenta As Long
    Dim candecimales As Integer

    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
            Mensaje("Favor Ingrese Tipo Comprobante")
            TextBox8.Focus()
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label23.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            Dim Cli As Long
            Dim saldo As Decimal
            If TextBox7.Text = "" Then
                TextBox8.ReadOnly = False
                GroupBox2.Enabled = True
                Exit Sub
            End If
            If TextBox7.Text = "" Then
                Mensaje("Favor Ingrese Numero de Factura")
                TextBox7.Focus()
            End If
            Cli = TextBox8.Tag
            existeVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, EmpCodigo & " AND CODCOMPROBANTE = " & Cli & " AND ISNULL(ESTADO,0) = 0 ")
            If existeVenta = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox7.Text = ""
                TextBox7.Focus()
            Else
                Dim electronico As Int16 = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Cli, EmpCodigo)
                If electronico = 1 Then
                    Dim estadoSET As String = sentFuncion.Descripcion_Tabla_SinEmpresa("ISNULL(RTRIM(ESTADOSET), 'Pendiente de envío')", "VENTASDE", "CODVENTA", existeVenta)
                    Dim textoMensaje As String
                    If estadoSET.ToUpper <> "APROBADO" Then
                        textoMensaje = "El estado de esta venta es " & estadoSET & ", por lo tanto la Nota de Crédito será rechazada. ¿Desea continuar?"
                        Dim result = MessageBox.Show(textoMensaje, "Estado de la venta", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        If result = DialogResult.No Then
                            Call Nuevo()
                            Exit Sub
                        End If
                    End If
                End If
                If sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", existeVenta, EmpCodigo) = TextBox2.Tag Then
                    CargarDetalleVenta()
                    TextBox7.Tag = existeVenta
                    TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)

                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)

                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                    TxtMoneda17.Text = sentFuncion.TraeImporte("PORCENTAJEDESCUENTO", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)
                    TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                    TextBox8.ReadOnly = True
                    TxtMoneda4.ReadOnly = True
                Else
                    CargarDetalleVenta()
                    TextBox7.Tag = existeVenta
                    TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)

                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)

                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                    Mensaje("Cliente encontrado")
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    TxtMoneda17.Text = sentFuncion.TraeImporte("PORCENTAJEDESCUENTO", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)
                    TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                    TextBox9.Focus()
                    TextBox8.ReadOnly = True
                    TxtMoneda4.ReadOnly = True
                End If
                ' recupera saldo de Nota de Credito
                saldo = sentFuncion.SaldoNC(TextBox7.Tag)
                If saldo = 0 Then
                    Mensaje(" No tiene saldo disponible para Nota de Credito")
                Else
                    Mensaje(" Saldo disponible para Nota de Credito = " & saldo & " ")
                End If
            End If
        End If
    End Sub
    Public Sub CargarDetalleVenta()
        drVentas = sentVentas.drDetalle(existeVenta)
        Call MakeTableVenta()
        Try
            While drVentas.Read
                Call MakeDataSetVenta()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drVentas.Close()
        End Try
    End Sub
    Private Sub MakeTableVenta()
        detVentas = New DataTable("detVentas")
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Costo1 As New DataColumn("UltimoCosto", GetType(String))
        Dim Costo2 As New DataColumn("Costopromedio", GetType(String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventalista)
        detVentas.Columns.Add(Costo2)
        detVentas.Columns.Add(Costo1)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)

    End Sub
    Private Sub MakeDataSetVenta()
        Dim fila As Int32
        Dim row As DataRow
        fila = detVentas.Rows.Count + 1
        row = detVentas.NewRow
        detVentas.Rows.Add(row)
        detVentas.Rows(fila - 1).Item("CodProducto") = drVentas("codproducto")
        txtPrecio.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("Cantidad") = txtPrecio.Text
        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("PorIva") = txtPrecio.Text
        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("PorDesc") = txtPrecio.Text
        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("Porcencomi") = txtPrecio.Text
        detVentas.Rows(fila - 1).Item("CodMoneda") = drVentas("CodMoneda")
        If GroupBox2.Enabled Then
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            Call DecimalCotizacion()
            Call DecimalMoneda()
            TxtMoneda1.Text = sentFuncion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TxtMoneda2.Text = sentFuncion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", drVentas("CODVENTA"), EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            GroupBox2.Enabled = False
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), EmpCodigo) = 1 Then
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If
        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("precioventabruto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("precioventaneto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("precioventalista") = txtPrecio.Text
        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("UltimoCosto") = txtPrecio.Text
        txtPrecio.Text = drVentas("Costopromedio")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila - 1).Item("Costopromedio") = txtPrecio.Text
    End Sub
    Private Sub NotaCredito_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim executing_assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim configFile As String = executing_assembly.Location
        Dim strpath As String = configFile

        strpath = System.IO.Path.GetDirectoryName(configFile)
        Dim fi As New System.IO.FileInfo(strpath & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument()
        doc.Load(fi.FullName)
        Dim n As Xml.XmlNode
        For Each n In doc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = "NotaCredito" Then
                    If WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = "NotaCreditoColor1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = "NotaCreditoColor2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call BuscarXNumero()
    End Sub
    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("DEVOLUCION ", "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)", "CODDEVOLUCION", "NUMDEVOLUCION", "Nota Credito", "CODSUCURSAL = " & Val(SucCodigo) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If encontro = 1 Then
            Dim cant As Decimal
            cant = TxtMoneda3.Text
            If cant > canventa Then
                Mensaje("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
                Exit Sub
            End If
        End If
    End Sub
    Private Sub ImprimirComprobante()
        Dim Form As frmMensaje
        Form = New frmMensaje
        Form.lblMensaje.Text = "Desea imprimir este Comprobante"
        Form.ShowDialog()
        If Form.DialogResult = Windows.Forms.DialogResult.Yes Then
            nomImpresora = ""
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr.Item("impresora")
                    End While
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                MsgBox(ex.ToString)
                Form.Dispose()
                Exit Sub
            End Try
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                Form.Dispose()
                Exit Sub
            End If
            Dim electronico As Int64 = sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox3.Tag, EmpCodigo)
            If electronico = 1 Then
                Call ImprimirComprobanteElectronico(nomImpresora)
            Else
                Call PrintReport(nomImpresora)
            End If
        End If
        Form.Dispose()
    End Sub
    Private Sub PrintReport(ByVal printerName As String)
        Dim Reporte As ImpNotaCreditolx350
        Reporte = New ImpNotaCreditolx350
        Reporte.SetDataSource(Me.ImpNotaCredito)
        Reporte.PrintOptions.PrinterName = printerName
        Reporte.PrintToPrinter(1, False, 0, 0)
    End Sub
    Private Sub ImprimirComprobanteElectronico(ByVal nomImpresora As String)
        Dim sentSistema As New Funcion.Sistema
        Dim repo As SentInformes.Informes
        repo = New SentInformes.Informes
        Dim path As String
        path = sentSistema.AppPath(False)
        Try
            Dim cad As String = path.Substring(path.Length - 3, 3)
            If cad = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        Dim reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
        reporte = New ImpNotaCreditoElectronica
        reporte.SetDataSource(repo.ImpNotaDeCreditoDE(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Val(TextBox1.Text), CANDECIMALESIMPORTE, "", "", "", "", ""))
        reporte.PrintOptions.PrinterName = nomImpresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub
    Public Function ImpNotaCredito() As DataSet
        Dim sentSistema As New Funcion.Sistema
        Dim repo As SentInformes.Informes
        Dim verInf As VerInformes
        repo = New SentInformes.Informes
        verInf = New VerInformes
        Dim path As String
        path = sentSistema.AppPath(False)
        Try
            Dim cad As String = path.Substring(path.Length - 3, 3)
            If cad = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        Return repo.ImpNotaCredito(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Val(TextBox1.Text), CANDECIMALESIMPORTE, candecimales)
    End Function
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub
End Class
End Namespace
