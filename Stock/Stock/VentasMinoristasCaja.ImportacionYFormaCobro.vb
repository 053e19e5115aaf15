Imports System.Data.SqlClient
Imports System.IO

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    Private Sub Imprimir_Ticket()
        Try
            Do While Principal.nomImpresora = ""
                Principal.Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina2, Principal.EmpCodigo)
                    Dim printDoc As New System.Drawing.Printing.PrintDocument()
                    printDoc.PrinterSettings.PrinterName = Principal.nomImpresora
                    If printDoc.PrinterSettings.IsValid = False Then
                        Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                        Principal.nomImpresora = ""
                    End If
                    printDoc.Dispose()
                Else
                    Exit Do
                End If

            Loop
            If Principal.nomImpresora = "" Then
                Principal.Mensaje("Comprobante no impreso", WinPopup1)
            Else
                If RadioButton2.Checked = True Then
                    diferencia = LimiteCredito - saldo
                    If TextBox3.Text = "AUI" Then
                        Dim desCobrador As String
                        desCobrador = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                        puerto = Principal.puertoTicket
                        Principal.informe.ImprimirTiketTmuCredito_temporal(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, desCobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio, diferencia, "")
                    End If
                    Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                Else
                    If TextBox3.Text = "AUI" Then
                        Dim desCobrador As String
                        desCobrador = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)
                        puerto = Principal.puertoTicket
                        Principal.informe.ImprimirTiketTmu_temporal(Principal.nomImpresora, Val(TextBox1.Text), Principal.SucCodigo, desCobrador, canDecimales, Principal.EmpCodigo, Principal.UsuCodigo, TxtMoneda27.Text, TxtMoneda25.Text, puerto, TxtMoneda34.Text, Principal.NroTimbrado, Principal.FechaValidez, Principal.FechaValidezInicio, "")
                    End If
                    Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
                End If


            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub MakeTableTicket()
        dtTicket = New DataTable("detTicket")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Ticket As New DataColumn("Ticket", GetType(String))
        Dim CodigoOriginal As New DataColumn("CodigoOriginal", GetType(String))
        Dim Fecha As New DataColumn("Fecha", GetType(String))
        Dim Hora As New DataColumn("Hora", GetType(String))
        Dim Vendedor As New DataColumn("Vendedor", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precio As New DataColumn("Precio", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim SucPertenece As New DataColumn("SucPertenece", GetType(String))

        dtTicket.Columns.Add(Lin)
        dtTicket.Columns.Add(Ticket)
        dtTicket.Columns.Add(CodigoOriginal)
        dtTicket.Columns.Add(Cantidad)
        dtTicket.Columns.Add(Vendedor)
        dtTicket.Columns.Add(Fecha)
        dtTicket.Columns.Add(Hora)
        dtTicket.Columns.Add(Precio)
        dtTicket.Columns.Add(Importe)
        dtTicket.Columns.Add(SucPertenece)
    End Sub

    Private Sub cmdImportacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportacion.Click
        Dim ValorNumSucursalPertenece As String
        ValorNumSucursalPertenece = Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim, Principal.EmpCodigo)
        If ValorNumSucursalPertenece = "0" Then
            ValorNumSucursalPertenece = codSucursalPertenece
        End If
        Try
            RecorrerDir(Principal.DirOrigen, ValorNumSucursalPertenece)
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
        CodTicket = 0
        Try
            If CheckBox3.Checked = True Then
                Dim Fecha As Date = DateAdd(DateInterval.Day, -2, CDate(Fecha1.FechaCadena))
                MdBuscador.Buscar_Tabla(
                    "VENTASBALANZA VB",
                    "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)",
                    "CODTICKET",
                    "NUMTICKET",
                    "Buscar Ventas de la Balanza",
                    " VB.CODSUCURSALPERTENECE = " & codSucursalPertenece & " AND  VB.ESTADO = 0 AND CONVERT(DATETIME, CONVERT(VARCHAR(10),FECHA, 103), 103) BETWEEN CONVERT(DATETIME, '" & Fecha.ToShortDateString & "', 103) AND CONVERT(DATETIME, '" & Fecha1.Text & "', 103)  AND CODEMPRESA =",
                    "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora",
                    "",
                    "",
                    "",
                    "",
                    "",
                    "",
                    0,
                    "100"
                )
            Else
                MdBuscador.Buscar_Tabla(
                    "VENTASBALANZA VB",
                    "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)",
                    "CODTICKET",
                    "NUMTICKET",
                    "Buscar Ventas de la Balanza",
                    " VB.CODSUCURSALPERTENECE = " & codSucursalPertenece & " AND  VB.ESTADO = 0 AND CONVERT(VARCHAR(10),FECHA, 103) = '" & Fecha1.Text & "'  AND CODEMPRESA =",
                    "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora",
                    "",
                    "",
                    "",
                    "",
                    "",
                    "",
                    0,
                    "100"
                )
            End If

            If Not MdBuscador.Campo_clave_tablas = 0 Then
                CodTicket = MdBuscador.Campo_clave_tablas
                Label51.Text = "Ticket Nro: " & MdBuscador.Campo_numero_tablas
                Label51.Visible = True
                CargarDetalle2(MdBuscador.Campo_numero_tablas, MdBuscador.Campo1_clave, MdBuscador.Campo2_clave)

                Dim CodVendedor As String = Principal.funcion.Descripcion_Tabla("CODVENDEDOR", "VENTASBALANZA", "CODTICKET", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                If CodVendedor.Length = 1 Then
                    CodVendedor = "0" & CodVendedor
                End If
                TextBox7.Text = CodVendedor
                TextBox7.Tag = Principal.funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", CodVendedor, Principal.EmpCodigo)
                Label29.Text = Principal.funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo)
            End If
            TextBox9.Focus()
            ControlLista()
        Catch ex As System.Exception
            Label51.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
    End Sub

    Public Sub RecorrerDir(ByVal dirDestino As String, ByVal CodSucPertenece As String)
        Dim Reader As StreamReader
        dtTicket.Rows.Clear()
        Dim myDir As String = dirDestino

        Dim myFiles() As String = IO.Directory.GetFiles(myDir)
        Dim i As Integer
        For i = 0 To myFiles.Length - 1
            Try
                Dim Archivo As String = myFiles(i)
                Try

                    Dim RetornoValue As Long = 0
                    Reader = New StreamReader(Archivo)
                    Dim lineaTemp As String = ""
                    Dim Cont As Integer = 0
                    Dim ListaFile As New ArrayList
                    Dim Ticket As String = ""
                    Dim Fecha As String = ""
                    Dim CodProducto As String = ""
                    Dim Precio As String = ""
                    Dim Importe As String = ""
                    Dim Hora As String = ""
                    Dim Vendedor As String = ""
                    Dim VendedorCodigo As Integer = 0
                    Dim CantidadStr As String = ""
                    Dim Unidad As String = ""
                    Dim Pesable As String = ""
                    Do
                        lineaTemp = Reader.ReadLine()
                        If lineaTemp Is Nothing Then
                            Exit Do
                        End If

                        ListaFile.Add(lineaTemp)
                        Dim LineaValue As String = ""
                        LineaValue = ListaFile.Item(Cont)
                        Cont += 1
                        Ticket = Mid(LineaValue, 40, 4)
                        Fecha = Mid(LineaValue, 23, 6)
                        Fecha = Mid(Fecha, 1, 2) & "/" & Mid(Fecha, 3, 2) & "/" & Mid(Fecha, 5, 2)
                        Fecha = CDate(Fecha)

                        Dim Validacion As Double
                        Hora = Mid(LineaValue, 29, 2) & ":" & Mid(LineaValue, 31, 2)
                        Hora = CDate(Hora).ToString("HH:mm", Globalization.CultureInfo.InvariantCulture)
                        CodProducto = "0" & Mid(LineaValue, 1, 5)
                        Validacion = Principal.funcion.Descripcion_Tabla("NUMTICKET", "VENTASBALANZA",
                                                                         "CONVERT(VARCHAR(10),FECHA,103) = '" & Fecha & "' AND CONVERT(VARCHAR(5),HORA,108) = '" & Hora & "' AND CODSUCURSALPERTENECE = " & CodSucPertenece & " AND NUMTICKET", Ticket, Principal.EmpCodigo)
                        If Validacion = 0 Then
                            Unidad = Principal.funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", CodProducto, Principal.EmpCodigo)
                            Pesable = Principal.funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL",
                                                      CodProducto, Principal.EmpCodigo)
                            CantidadStr = ""
                            If Pesable = 1 Then
                                CantidadStr = Mid(LineaValue, 6, 4) & "." & Mid(LineaValue, 10, 2)
                            Else
                                If Unidad = 1 Then
                                    CantidadStr = Mid(LineaValue, 6, 6)
                                End If
                            End If
                            Precio = Mid(LineaValue, 12, 5)
                            Importe = Mid(LineaValue, 17, 6)
                            Hora = CDate(Hora)
                            Vendedor = Mid(LineaValue, 33, 5)
                            VendedorCodigo = CInt(Vendedor)
                            Dim row2 As DataRow
                            Dim nroitem2 As Integer
                            nroitem2 = dtTicket.Rows.Count + 1
                            row2 = dtTicket.NewRow()
                            row2("Lin") = nroitem2
                            dtTicket.Rows.Add(row2)
                            dtTicket.Rows(nroitem2 - 1)("Ticket") = Ticket
                            dtTicket.Rows(nroitem2 - 1)("CodigoOriginal") = CodProducto
                            dtTicket.Rows(nroitem2 - 1)("Fecha") = Fecha
                            dtTicket.Rows(nroitem2 - 1)("Hora") = Hora
                            dtTicket.Rows(nroitem2 - 1)("Vendedor") = VendedorCodigo
                            dtTicket.Rows(nroitem2 - 1)("Cantidad") = CantidadStr
                            dtTicket.Rows(nroitem2 - 1)("Precio") = Precio
                            dtTicket.Rows(nroitem2 - 1)("Importe") = Importe
                            dtTicket.Rows(nroitem2 - 1)("SucPertenece") = CodSucPertenece
                        Else
                            RetornoValue = 1
                            Exit Do
                        End If
                    Loop
                    Reader.Close()
                    If dtTicket.Rows.Count > 0 Then
                        RetornoValue = sentVentas.InsertarDeBalanza(dtTicket, Principal.UsuCodigo, Principal.EmpCodigo)
                    End If
                    dtTicket.Rows.Clear()
                    Cont = 0
                    If RetornoValue = 1 Then
                        System.IO.File.Delete(Archivo)
                    End If
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
                Finally
                    If Reader IsNot Nothing Then Reader.Close()
                End Try
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next
    End Sub

    Private Sub CargarDetalle2(ByVal nroticket As String, ByVal fecha As String, ByVal hora As String)
        dt = sentVentas.DsRecorrerBalanza(nroticket, fecha, hora, Principal.EmpCodigo, codSucursalPertenece)
        Dim CodGenerico As String
        Dim Desc As String
        Dim Cantidad As String
        Dim negativo As Decimal
        Dim IvaDes As String
        If Not dt.Rows.Count = 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                CodGenerico = dt.Rows(i).Item("CODIGOBARRA")
                Desc = dt.Rows(i).Item("DESPRODUCTO")
                IvaDes = dt.Rows(i).Item("IvaDescripcion")
                TextBox9.Text = CodGenerico.Trim
                TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")
                Principal.funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, Principal.CANDECIMALESCANTIDAD, Principal.EmpCodigo, Me.Name)
                TxtMoneda35.Text = "0"
                TxtMoneda35.Tag = 0
                TxtMoneda3.Text = dt.Rows(i).Item("PESOTOTAL")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda33.Text = dt.Rows(i).Item("PESOTOTAL")
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                TextBox9_Validated(Nothing, Nothing)
                agregarDetalle()
            Next
        End If
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim row As Integer
            row = detVentas.Rows.Count - 1
            Dim cellas As DataGridCell
            cellas = New DataGridCell(row, 0)
            dgDetalle.CurrentCell = cellas
            cmdImportacion.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportacion.Enabled = True
        End If
        MakeDataStyle()
    End Sub

    Private Sub cmdCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCobro.Click

        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If
        MostrarDataGridCaja()


    End Sub

    Private Sub MostrarDataGridCaja()
        revertirDescuentoSedeco()
        If TextBox6.Text.Trim = "GS" Then
            sentVentas.AgregarDescuentoSedeco(TxtMoneda12.Text.Trim, detVentas, Me.Name, Principal.EmpCodigo)
        End If

        MakeTotales()

        Try
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            Else

                If TxtMoneda12.Text = 0 Then
                    TextBox9.Focus()
                    Exit Sub
                End If

            End If
            Dim frm As Stock.VentasFormaCobro
            frm = New VentasFormaCobro
            frm.NumeroVenta = TextBox4.Text
            frm.canDecimales = canDecimales
            frm.CodigoVenta = Val(TextBox1.Text)
            frm.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
            frm.importeTotal = CDec(TxtMoneda12.Text)
            frm.NumMoneda = TextBox6.Text.Trim

            frm.Label75.Text = TxtMoneda12.Text

            frm.Fecha1.Text = Fecha1.FechaCadena
            frm.DesProveedor = Label19.Text.Trim
            frm.CodProveedor = Val(TextBox2.Tag)
            frm.TextBox1.Text = Principal.NumeroCaja
            frm.TextBox1.Tag = Principal.NumCaja

            'carga datos(controles) del aplicada
            Dim cantFormasPago As Object = dtFormaPago.Rows.Count
            frm.detFormaCobro = dtFormaPago
            frm.detFormaCobroDatos = dtFormaPago
            frm.detChequeDatos = dtCheque
            frm.detNotaCreditoDatos = dtNotaCredito
            frm.detTarjetaDatos = dtTarjeta
            frm.detRetencionDatos = dtRetencion

            If cmdGrabar.Enabled = True Then
                frm.modificar = 1
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    dtFormaPago = frm.detFormaCobro
                    Dim cantFormasPagoNueva As Object = dtFormaPago.Rows.Count
                    dtCheque = frm.dtCheque
                    dtTarjeta = frm.dtTarjeta
                    dtNotaCredito = frm.dtNotaCredito
                    dtRetencion = frm.dtRetencion
                    TxtMoneda25.Text = frm.Label74.Text.Trim
                    TxtMoneda25.Tag = TxtMoneda25.Text.Replace(".", "")
                    TxtMoneda25.TextoSQL(TxtMoneda25.Tag)
                    TxtMoneda27.Text = frm.Label73.Text.Trim
                    TxtMoneda27.Text = frm.Label73.Tag
                    TxtMoneda27.TextoSQL(TxtMoneda27.Text)
                    modificaPagos = 1
                Else
                    modificaPagos = 0
                End If
                frm.Dispose()

                cmdGrabar.Focus()
            Else
                modificaPagos = 0
                frm.modificar = 0
                frm.ShowDialog()
                frm.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub MakeTableFormaCobro()
        dtFormaPago = New DataTable("detFormaCobro")
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("LINEA", GetType(Long))
        Dim CodForCobro As New DataColumn("CODFORCOBRO", GetType(Long))
        Dim NumForCobro As New DataColumn("NUMFORCOBRO", GetType(String))
        Dim CodMoneda As New DataColumn("CODMONEDA", GetType(Long))
        Dim NumMoneda As New DataColumn("NUMMONEDA", GetType(String))
        Dim Cotizacion1 As New DataColumn("COTIZACION1", GetType(String))
        Dim Cotizacion2 As New DataColumn("COTIZACION2", GetType(String))
        Dim Importe As New DataColumn("IMPORTE", GetType(String))
        Dim NumCaja As New DataColumn("NUMCAJA", GetType(String))
        Dim NumeroCaja As New DataColumn("NUMEROCAJA", GetType(String))

        dtFormaPago.Columns.Add(Linea)
        PK(0) = Linea
        dtFormaPago.PrimaryKey = PK
        dtFormaPago.Columns.Add(CodForCobro)
        dtFormaPago.Columns.Add(NumForCobro)
        dtFormaPago.Columns.Add(CodMoneda)
        dtFormaPago.Columns.Add(NumMoneda)
        dtFormaPago.Columns.Add(Cotizacion1)
        dtFormaPago.Columns.Add(Cotizacion2)
        dtFormaPago.Columns.Add(Importe)
        dtFormaPago.Columns.Add(NumCaja)
        dtFormaPago.Columns.Add(NumeroCaja)
    End Sub

    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(Integer))
        Dim CodBanco As New DataColumn("CodBanco", GetType(Integer))
        Dim Banco As New DataColumn("Banco", GetType(String))
        Dim CodEstado As New DataColumn("CodEstado", GetType(Integer))
        Dim NumEstado As New DataColumn("NumEstado", GetType(String))
        Dim Estado As New DataColumn("DesEstado", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))


        Dim Librador As New DataColumn("Librador", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))

        dtCheque.Columns.Add(Linea)
        PK(0) = Linea
        dtCheque.PrimaryKey = PK
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(Estado)
        dtCheque.Columns.Add(NumEstado)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(Integer))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(Integer))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(String))
        Dim Numero As New DataColumn("Numero", GetType(String))
        Dim CodPos As New DataColumn("CodPos", GetType(String))

        dtTarjeta.Columns.Add(Linea)
        PK(0) = Linea
        dtTarjeta.PrimaryKey = PK
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
        dtTarjeta.Columns.Add(CodPos)
    End Sub

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(Integer))
        Dim Numero As New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(Linea)
        PK(0) = Linea
        dtNotaCredito.PrimaryKey = PK
        dtNotaCredito.Columns.Add(Numero)
    End Sub

    Private Sub MakeTableRetencion()
        dtRetencion = New DataTable("dtRetencion")
        dtRetencion.Clear()
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(Integer))
        Dim Numero As New DataColumn("Numero", GetType(String))
        Dim FechaRet As New DataColumn("FechaRet", GetType(String))

        dtRetencion.Columns.Add(Linea)
        PK(0) = Linea
        dtRetencion.PrimaryKey = PK
        dtRetencion.Columns.Add(Numero)
        dtRetencion.Columns.Add(FechaRet)
    End Sub

    Private Sub MakeTablePOS()
        dtPOS = New DataTable("dtPOS")
        dtPOS.Clear()
        Dim PK(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(Integer))
        Dim Numero As New DataColumn("Numero", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))

        dtPOS.Columns.Add(Linea)
        PK(0) = Linea
        dtPOS.PrimaryKey = PK
        dtPOS.Columns.Add(Numero)
        dtPOS.Columns.Add(Descripcion)
    End Sub

End Class
End Namespace
