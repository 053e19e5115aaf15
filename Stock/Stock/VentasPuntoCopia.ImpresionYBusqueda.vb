' Printing of the current sale's voucher, product and sale lookups, price suggestion, branch entry
' and window settings for the point-of-sale form. ImprimirComprobante asks for confirmation and
' finds a printer name from the machine's voucher setup when none is set. It then sends the
' voucher to the electronic report (ImprimirComprobante2), the invoice report (Impfactura) or the
' receipt/ticket printer, depending on the voucher type and the impresion setting. buscar_producto
' and buscar_tabla set the shared Bus fields and show the BuscarCodigo dialog, which puts its
' choice in campo_clave_tablas; callers read that field right after the dialog closes, and 0 means
' nothing was chosen. Configuraciones and the Closing handler read and write the same ElriVo.xml
' entries, so window state and the two colours carry over between sessions.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
Imports CrystalDecisions.Windows.Forms

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' nomImpresora is a form-level field, so once a printer name is found it stays set and later
    ''' calls skip the database lookup. An empty name after the lookup ends in the "No ha
    ''' seleccionado una impresora" message.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    ' Takes the highest NUMTIPOCOMPRO among sales voucher types set up in DETPC
                    ' for the branch in TextBox17.Tag, this machine's IP and the company. Any
                    ' failure here is caught and leaves nomImpresora empty.
                    numcompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D " _
                    & "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " _
                    & "WHERE CODSUCURSAL= " & TextBox17.Tag & " AND IP = '" & IpMaquina & "' " _
                    & "AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")

                    ' Turns that voucher number into its CODCOMPROBANTE. A result of 0 means no
                    ' match, and the printer read is skipped.
                    codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)

                    If codcompro <> 0 Then
                        dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, TextBox17.Tag)
                        Try
                            ' If the reader returns several rows, each one overwrites
                            ' nomImpresora, so the last row's printer is kept.
                            Do While dr.Read
                                nomImpresora = dr("impresora")
                            Loop
                        Catch
                        Finally
                            dr.Close()
                        End Try
                    End If
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                'si el comprobante de impresion corresponde a autoimpresor
                If sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox3.Tag, Principal.EmpCodigo) = 1 Then
                    ' Voucher types flagged Electronico = 1 skip the impresion choice and always
                    ' print through the Crystal report. The sale code comes from
                    ' Val(TextBox1.Text), so non-numeric text gives 0.
                    ImprimirComprobante2(Val(TextBox1.Text), nomImpresora)
                Else
                    ' impresion picks the output: 0 asks the user to choose and returns, 1 prints
                    ' a receipt on puertoBoleta, 2 prints the Crystal invoice, 3 prints a ticket
                    ' on puertoTicket. Any other value prints nothing.
                    Select Case impresion
                        Case 0
                            Mensaje("Seleccione un tipo de impresion")
                            RadioButton5.Focus()
                            Exit Sub
                        Case 1
                            Dim codCobrador = "+"
                            Dim nombreCobrador As String
                            nombreCobrador = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                            ' The shared puerto field is set first and then passed on. Cases 1 and
                            ' 3 differ only in the port and the last argument, which is "+" here
                            ' and empty for the ticket.
                            puerto = puertoBoleta
                            sentinformes.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, nombreCobrador, canDecimales, EmpCodigo, Label37.Text, puerto, NroTimbrado, FechaValidez, codCobrador)
                        Case 2
                            Impfactura(nomImpresora)
                        Case 3
                            Dim nombreCobrador As String
                            nombreCobrador = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                            puerto = puertoTicket
                            sentinformes.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, nombreCobrador, canDecimales, EmpCodigo, Label37.Text, puerto, NroTimbrado, FechaValidez, "")
                    End Select
                End If
            End If
        End If
        f.Dispose()
    End Sub
    Public Sub Impfactura(nomImpresora As String)

        Dim sentFunction As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        Dim Apppath As String = sentFunction.AppPath(False)
        ' Removes a trailing "\bin" folder from the application path before adding the schema
        ' file. For example, "C:\App\bin" is cut by four characters to "C:\App" and becomes
        ' "C:\App\DsBalance.xsd". Any other path is used as it is.
        Dim ind As String = Apppath.Substring(Apppath.Length - 3, 3)
        If ind = "bin" Then
            Apppath = Apppath.Substring(0, Apppath.Length - 4)
        End If
        Apppath = Apppath & "\DsBalance.xsd"
        Dim codClienteMaq As String
        Dim descMaq As String
        Dim serieMaq As String
        Dim codBarraMaq As String
        Dim caracteristica As String
        Dim numTarjeta As String
        ' The machine-related strings all stay empty and are passed on that way to
        ' sentinformes.Impfactura.
        codClienteMaq = ""
        descMaq = ""
        serieMaq = ""
        codBarraMaq = ""
        caracteristica = ""
        numTarjeta = ""
        If codclientetarjeta > 0 Then
            numTarjeta = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODCLIENTE", codclientetarjeta, EmpCodigo)
        End If
        Dim myReport As Object = New Reportes.impfacturaultimo350
        myReport.SetDataSource(sentinformes.Impfactura(Apppath, Val(TextBox1.Text), canDecimales, EmpCodigo, codClienteMaq, descMaq, serieMaq, codBarraMaq, caracteristica))
        myReport.PrintOptions.PrinterName = nomImpresora

        Try
            ' Prints one copy, not collated; a page range of 0 to 0 asks Crystal for all pages. A
            ' print error is shown in a message box, and the report is still closed and disposed.
            ' "Imprimiendo Factura..." is shown either way.
            myReport.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        myReport.Close()
        myReport.Dispose()
        Mensaje("Imprimiendo Factura...")
    End Sub
    ''' <summary>
    ''' Uses the same "\bin" trimming as Impfactura to find DsBalance.xsd. It then loads one of two
    ''' report classes, prints one copy and releases it. This method has no Try block, so a print
    ''' error goes up to ImprimirComprobante.
    ''' </summary>
    Public Sub ImprimirComprobante2(ByVal codVenta As Long, ByVal nomImpresora As String)

        Dim sentFunction As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        Dim Apppath As String = sentFunction.AppPath(False)

        Dim ind As String = Apppath.Substring(Apppath.Length - 3, 3)
        If ind = "bin" Then
            Apppath = Apppath.Substring(0, Apppath.Length - 4)
        End If

        Dim reportrpt As String
        reportrpt = Apppath
        reportrpt = reportrpt & "\" & nombrereport & ".rpt"
        Dim MiReporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Apppath = Apppath & "\DsBalance.xsd"


        If Me.Tag = 3 Then ''si es ifc mandamos el reporte de Facturas Internas Contabilidad 
            MiReporte = New impFacturaElectronicaContabilidad()
            MiReporte.SetDataSource(sentinformes.ImpFacturaElectronicaContabilidad(Apppath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, canDecimales, "", "", "", "", 0))

        Else
            ' Every other form Tag uses the general electronic invoice report. Both data calls get
            ' the same arguments: four empty strings and a final 0.
            MiReporte = New ImpFacturaElectronica_()
            MiReporte.SetDataSource(sentinformes.ImpfacturaautoimpresorDE(Apppath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, canDecimales, "", "", "", "", 0))
        End If

        ' While a debugger is attached, the output goes to a fixed printer name, whatever name the
        ' caller passed.
        If System.Diagnostics.Debugger.IsAttached Then
            nomImpresora = "PrimoPdf"
        End If

        MiReporte.PrintOptions.PrinterName = nomImpresora
        MiReporte.PrintToPrinter(1, False, 0, 0)
        MiReporte.Close()
        MiReporte.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' After the product dialog closes, TextBox9's Text is bound to NUMCODIGO of the "Table" result
    ''' for the chosen product. If the dialog was cancelled, the query runs with code 0.
    ''' </summary>
    Public Sub buscar()

        Dim ds_import As New DataSet
        buscar_producto()
        ' A control cannot have two bindings on the same property, so the old Text binding is
        ' removed before the new one is added.
        TextBox9.DataBindings.Clear()
        ds_import.Dispose()
        ds_import.Clear()
        ds_import = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds_import, "Table.NUMCODIGO"))

    End Sub
    Public Sub buscar_producto()
        Dim f As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        ' These shared Bus fields configure the BuscarCodigo dialog and must be set before it is
        ' shown. The chosen code is stored in campo_clave_tablas, which buscar reads.
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        f.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        f.Text = "Producto"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oParam As parametros
            oParam = f.ResultadoBusqueda()
            campo_clave_tablas = oParam.CodBuscar
        End If
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Level 1 users can find sales in state 0 or 1 on the cash branch CodSucursalCaja. Other users
    ''' see only state 0 sales of SucCodigo. Both searches are limited to TIPOPRECIO = 2.
    ''' </summary>
    Public Sub BuscarXNumero()
        If Principal.UsuNivel = 1 Then
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Buscar Ventas", " V.TIPOPRECIO=2 AND V.ESTADO IN(0,1) AND V.CODSUCURSAL = " & CodSucursalCaja & " AND V.CODEMPRESA = ", "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        Else
            Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Buscar Ventas", " V.TIPOPRECIO=2 AND V.ESTADO = 0 AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", "", "", "CLI.NUMCLIENTE", "Codigo Cliente", "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", "", "", "", "")
        End If


        ' campo_clave_tablas is 0 when the search was closed without a choice, and the form is
        ' left as it is.
        If campo_clave_tablas = 0 Then
            Exit Sub
        End If
        TextBox1.Text = campo_clave_tablas
        AsignarDataBindsBuscar(campo_clave_tablas)

        CargarDetalle()
        Dim p As Long

        ' Searches dtcodigo for the chosen sale using a 1-based counter. For example, with
        ' codventa values 10, 15 and 22 and a choice of 15, the loop stops at p = 2 and the
        ' position becomes 1. If nothing matches, p ends at Count + 1.
        For p = 1 To dtcodigo.Rows.Count
            If dtcodigo.Rows(p - 1)("codventa") = campo_clave_tablas Then


                Exit For
            End If
        Next

        ' The index found in dtcodigo is used as the position in dsRecorrer's "Table" binding, so
        ' both must list the sales in the same order.
        Me.BindingContext(dsRecorrer, "Table").Position = p - 1
    End Sub
    ''' <summary>
    ''' campo_clave_tablas is reset, so a cancelled dialog leaves 0 for the caller.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim f As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        campo_clave_tablas1 = 0
        campo_clave_tablas = 0
        ' The four arguments go into the shared Bus fields that BuscarCodigo reads.
        ' TextBox17_KeyPress shows a call for branches.
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas1 = "0"

        f.Text = nombre_tabla
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oParam As parametros
            oParam = f.ResultadoBusqueda()
            campo_clave_tablas = oParam.CodBuscar
        End If
        f.Dispose()
    End Sub

    Public Sub SugerirPrecio(ByVal codigo As Long)

        Dim ind As Integer
        Dim i As Integer
        Dim PrecioLista As Decimal
        Dim PrecioNormal As Decimal
        Dim cotizacion As Decimal
        Dim cotizacionCto As Decimal
        Dim dsRecorrer As DataSet
        Dim codmoneda As Long
        Dim tipoOferta As String = "OFE"
        Dim esOferta As Long
        Dim codtipocliente As Long

        ' Products flagged OFERTA = 1 are priced with the client type whose NUMTIPOCLIENTE is
        ' "OFE". All other products use the type of the client in txtCliente.Tag.
        esOferta = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
        If esOferta = 1 Then
            codtipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", tipoOferta, EmpCodigo)
        Else
            codtipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
        End If

        ' Gets the price rows for this product, the branch in TextBox17.Tag and the chosen client
        ' type. The later passes read these rows through detPrecio.
        dsRecorrer = sentVentasPunto.Producto_Precio(codigo, EmpCodigo, TextBox17.Tag, codtipocliente)
        detPrecio = dsRecorrer.Tables("Table")
        PrecioLista = 0
        ind = 1
        ' Each pass scans every price row with a looser rule. Pass 1 needs client type, sale
        ' currency (TextBox6) and priority (TextBox14). Pass 2 needs client type and currency.
        ' Passes 3 and 4 need the currencies in TextBox15 or TextBox16, converted by rate. Pass 5
        ' takes any row of the client type. A match sets ind to 5 and leaves the scan, so later
        ' rows can't replace the price through pass 5.
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i)("codmoneda")

                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                txtPrecio.TextoSQL(txtPrecio.Text)
                ' PrecioNormal keeps the row's unconverted price, which passes 3 to 5 scale by the
                ' two rates.
                PrecioNormal = txtPrecio.Text

                Select Case ind
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = codtipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioLista = txtPrecio.Text
                            ind = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = codtipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            PrecioLista = txtPrecio.Text
                            ind = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = codtipocliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            cotizacionCto = TxtMoneda1.Text
                            cotizacion = TxtMoneda24.Text

                            ' Scales the price by TxtMoneda24 over TxtMoneda1 and rounds to
                            ' CanDecimales. For example, a price of 10 with rates 7000 and 1 gives
                            ' 70000.
                            txtPrecio.Text = Math.Round((PrecioNormal * cotizacion) / cotizacionCto, CanDecimales)
                            ind = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = codtipocliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            cotizacionCto = TxtMoneda1.Text
                            cotizacion = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioNormal * cotizacion) / cotizacionCto, CanDecimales)
                            PrecioLista = txtPrecio.Text
                            ind = 5
                            Exit For
                        End If
                    ' This case has no Exit For, so the scan keeps going and the last row of the
                    ' client type sets the price.
                    Case 5
                        If detPrecio.Rows(i)("codtipocliente") = codtipocliente Then
                            cotizacionCto = TxtMoneda1.Text
                            cotizacion = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PrecioNormal * cotizacion) / cotizacionCto, CanDecimales)
                            PrecioLista = txtPrecio.Text
                            ind = 5
                        End If
                End Select
            Next

            ' A match sets ind to 5, and this step makes it 6, which ends the loop. With no match,
            ' ind goes up by one per pass until pass 5 is done.
            ind = ind + 1
        Loop Until ind > 5
        ' If no row matches in any pass, for example when the product has no price rows,
        ' TxtMoneda4 gets 0.
        TxtMoneda4.Text = PrecioLista

    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Only the listed letters, accented vowels, digits, the symbols / & # @, space, '*',
        ' Backspace and Enter are allowed. Any other key is set to 0 and swallowed at the end.
        Dim key As Short = Asc(e.KeyChar)
        Dim letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(letras, Chr(key)) = 0 Then
            key = 0
        End If
        ' Enter moves focus to TextBox5. The key is not swallowed.
        If key = 13 Then
            TextBox5.Focus()
        End If
        ' '*' opens the branch search and fills the number and description. It is swallowed so it
        ' is not typed.
        If key = 42 Then
            key = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' If the branch dialog was cancelled, both lookups run with code 0.
            TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and the box has text. Leaving the box empty skips the
    ''' check.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If
        If TextBox17.Text.Length = 0 Then
            Exit Sub
        End If
        Label31.Text = ""
        ' Tag holds the CODSUCURSAL for the typed branch number, or 0 when none exists.
        ' ImprimirComprobante and SugerirPrecio read this value as the branch.
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
            Exit Sub
        End If
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the assembly. A missing file or a missing configuration/Usuario
    ''' element throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assemblyLocation As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim strPath As String = assemblyLocation
        strPath = System.IO.Path.GetDirectoryName(assemblyLocation)
        Dim fi As New FileInfo(strPath & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        Dim Nodo As Xml.XmlNode
        ' Only "add" children are read. A VentasPunto value of "1" maximizes the form, and any
        ' other value restores it. The colour values are names read with Color.FromName.
        For Each Nodo In xDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes back the same three keys that Configuraciones reads. Only entries already in the file
    ''' are updated, and none are added.
    ''' </summary>
    Private Sub VentasPunto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assemblyLocation As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim strPath As String = assemblyLocation
        strPath = System.IO.Path.GetDirectoryName(assemblyLocation)
        Dim fi As New FileInfo(strPath & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        Dim Nodo As Xml.XmlNode
        For Each Nodo In xDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    ' The value strings in Color1 and Color2 are stored as they are, ready for
                    ' Color.FromName on the next load.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites ElriVo.xml, including every entry that was not changed.
        xDoc.Save(fi.FullName)

    End Sub


    ''' <summary>
    ''' Moves focus away from the grid when it scrolls: to TextBox9 while a sale is being edited
    ''' (cmdGrabar enabled), otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Clearing DataSource first makes the grid bind again on every call. Errors during binding are
    ''' caught, and nothing is done with them.
    ''' </summary>
    Private Sub MostrarDataGrid()

        Dim cc As DataGridCell
        Try
            DgCuotas.DataSource = Nothing
            ' With rows, the grid shows myDataSet2's "detCobranza" table and puts the current cell
            ' in the first column of the last row. With none, the table styles are cleared and the
            ' grid is left unbound.
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim lastrow As Integer
                lastrow = detCobranza.Rows.Count - 1
                cc = New DataGridCell(lastrow, 0)
                DgCuotas.CurrentCell = cc
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' The installment grid is refreshed each time Panel1 becomes visible. Hiding the panel does
    ''' nothing.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged


        If Not Panel1.Visible Then

        Else
            MostrarDataGrid()
        End If
    End Sub
End Class
End Namespace
