' Suggests a unit price from a product's price rows, totals and dates a customer's outstanding
' balance, drives keyboard moves and lookups for several entry boxes, keeps window state and
' gradient colours in an XML file, and prints a dispatch note. Configuraciones reads the keys
' Ventas, VentasColor1 and VentasColor2 from that file, and Ventas_Closing writes the same keys
' back, so both rely on one file layout. Printing must run MakeTableRemision before
' MakeDataSetRemision, because the second fills the table the first creates, and only then show
' the Remision dialog and the report. Form-level fields such as totalsaldo, minimafecha,
' detVentas, detRemision and Principal.nomImpresora carry state between these methods and calls.
Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds a sale price for product codigo under list CODIGO_LISTA and leaves it in
    ''' precioventalista and TxtMoneda4. The price rows go into the form field Me.detPrecio; the
    ''' local detPrecio of the same name only holds the returned DataSet until its "Table" is copied
    ''' across.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim detPrecio As DataSet
        Dim i, indice As Integer
        Dim precio, TotalprecioV As Decimal
        Dim varcodlista As Long
        Dim CODIGO_TIPO_PRECIO As Long
        Dim PRECIOEXIS As Decimal
        Dim PRECIOFINAL As Decimal

        varcodlista = CODIGO_LISTA
        detPrecio = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        Me.detPrecio = detPrecio.Tables("Table")
        precio = 0
        indice = 1
        ' Five passes, from most to least specific: list, currency and priority; then list and
        ' currency; then list and the TextBox15 currency, converted; then list and the TextBox16
        ' currency, converted; then any row of the list, converted. Setting indice to 5 makes the
        ' loop's increment end it, and Exit For leaves the rows, so in passes 1 to 4 the first
        ' matching row wins. If nothing matches, the price is 0.
        Do While indice <= 5
            For i = 0 To Me.detPrecio.Rows.Count - 1
                CODIGO_TIPO_PRECIO = Me.detPrecio.Rows(i)("codmoneda") 'Codigo de la Moneda
                ' Both calls run for every row before any match test, so whatever they set
                ' reflects the row being examined at that moment, not only the matching row.
                DecimalPrecio(CODIGO_TIPO_PRECIO)
                CotizacionMonedaPrecio(CODIGO_TIPO_PRECIO)
                txtPrecio.Text = Me.detPrecio.Rows(i)("precioventa")
                ' PRECIOEXIS keeps the row's raw price in the row's own currency; passes 1 and 2
                ' use the raw value, and passes 3 to 5 convert it.
                PRECIOEXIS = txtPrecio.Text
                Dim codlistaaux As Decimal = Me.detPrecio.Rows(i)("codlista")
                Select Case indice
                    Case 1
                        If (Me.detPrecio.Rows(i)("codlista") = varcodlista) And (Me.detPrecio.Rows(i)("codmoneda") = TextBox6.Tag) And (Me.detPrecio.Rows(i)("codprioridad") = TextBox14.Tag) Then
                            txtPrecio.Text = Me.detPrecio.Rows(i)("precioventa")
                            precio = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                    Case 2
                        If (Me.detPrecio.Rows(i)("CODLISTA") = varcodlista) And (Me.detPrecio.Rows(i)("codmoneda") = TextBox6.Tag) Then
                            txtPrecio.Text = Me.detPrecio.Rows(i)("precioventa")
                            precio = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                    Case 3
                        If (Me.detPrecio.Rows(i)("CODLISTA") = varcodlista) And (Me.detPrecio.Rows(i)("codmoneda") = TextBox15.Tag) Then
                            PRECIOFINAL = TxtMoneda1.Text
                            TotalprecioV = TxtMoneda24.Text
                            ' Worked example: raw price 100, TxtMoneda24 of 7000 and TxtMoneda1 of
                            ' 5000 with canDecimales 0 give Round(100 * 7000 / 5000) = 140. A zero
                            ' in TxtMoneda1 makes this Decimal division throw.
                            txtPrecio.Text = Math.Round((PRECIOEXIS * TotalprecioV) / PRECIOFINAL, canDecimales)
                            precio = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                    Case 4
                        If (Me.detPrecio.Rows(i)("CODLISTA") = varcodlista) And (Me.detPrecio.Rows(i)("codmoneda") = TextBox16.Tag) Then
                            PRECIOFINAL = TxtMoneda1.Text
                            TotalprecioV = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PRECIOEXIS * TotalprecioV) / PRECIOFINAL, canDecimales)
                            precio = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so the scan continues and each later row of
                        ' the list overwrites the price: the last matching row wins here.
                        If Me.detPrecio.Rows(i)("CODLISTA") = varcodlista Then
                            PRECIOFINAL = TxtMoneda1.Text
                            TotalprecioV = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((PRECIOEXIS * TotalprecioV) / PRECIOFINAL, canDecimales)
                            precio = txtPrecio.Text
                            indice = 5
                        End If
                End Select
            Next
            indice = indice + 1
        Loop
        ' When nothing matched, txtPrecio still shows the raw price of the last row scanned, while
        ' precioventalista and TxtMoneda4 get 0.
        precioventalista = precio
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Sums invoice balances and then promissory note balances for customer TextBox2.Tag, each
    ''' balance multiplied by its cotizacion1 rate, and shows the total in TxtMoneda25. Example:
    ''' balances 200 at rate 1 and 50 at rate 7000 give 350200. totalsaldo is reset first so an
    ''' earlier customer's total does not carry over.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read = True
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While
        ' Closing here is needed because the same variable is reassigned to the second query on
        ' the next line.
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read = True
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While
        dr.Close()
        ' Clearing bindings first keeps the text set next from being tied to any earlier data
        ' binding.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Adds up saldocliente over every row for the customer, with TextBox5.Text passed to the
    ''' query, without any rate conversion. The due dates and counts kept are those of the last row
    ''' read only. minimafecha is not reset here, so a value left by an earlier call still takes
    ''' part in the comparison; with no rows the counts stay 0 and minimafecha is left unchanged.
    ''' </summary>
    Private Sub saldocliente()
        Dim vencimientofactura, vencimientopagare As String
        Dim cuentafactura, cuentapagare As Integer
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        While dr.Read = True
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()
        ' minimafecha ends as the earlier of the note and invoice due dates: when both counts are
        ' positive and the invoice falls due before the note, the invoice date replaces the note
        ' date.
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' CDate parses with the current culture, so both strings must be readable dates or
                ' this throws.
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Keys missing from Principal.StringCadena are dropped by setting tecla to 0, which marks the
    ''' event handled at the end. Enter moves on to TextBox3.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim cadena10 = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(Principal.StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox3.Focus()
            End If
        End If
        ' 42 is the '*' character. This test runs after the filter, so '*' opens the branch search
        ' only if Principal.StringCadena contains it. A zero key from the search leaves the box
        ' unchanged.
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between TxtMoneda17 and TextBox3, matching the Enter order of the
    ''' key handler.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Acts only while cmdGrabar is enabled, and an empty box is accepted as is. Label31 is cleared
    ''' before the lookup so a stale branch name never sits next to an unknown number. A Tag of 0
    ''' means the number was not found; focus is returned so the user must correct it.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the stored window state and gradient colours. Any Ventas value other than "1" gives
    ''' a normal window. If the configuration or Usuario element is missing, the loop target is
    ''' Nothing and the loop throws; each add node needs key and value attributes, or reading .Value
    ''' throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim _assembly As Assembly
        Dim _path As String
        _assembly = Assembly.GetExecutingAssembly
        _path = _assembly.Location
        Dim _path2 As String
        _path2 = _path
        Dim p As String = System.IO.Path.GetDirectoryName(_path)
        ' ElriVo.xml must sit beside the executing assembly. Load throws if it is missing.
        Dim ff As New FileInfo(p + "\ElriVo.xml")
        Dim sDocument As XmlDocument
        sDocument = New XmlDocument
        sDocument.Load(ff.FullName)
        ' Only add nodes are inspected; other child nodes of Usuario are skipped.
        For Each node As XmlNode In sDocument.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Dim color__1 As String
                    color__1 = node.Attributes.GetNamedItem("value").Value.ToString()
                    Dim c1 As Color
                    c1 = Color.FromName(color__1)
                    TopLeftColor.Color = c1
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Dim color__1 As String
                    color__1 = node.Attributes.GetNamedItem("value").Value.ToString()
                    Dim c1 As Color
                    c1 = Color.FromName(color__1)
                    BottomRightColor.Color = c1
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state as "1" or "0" and the colour fields Color1 and Color2 back to
    ''' ElriVo.xml, saves it, then marks this machine inactive. The file is saved before the
    ''' database calls, so it is written even if those calls report an error; errors only show a
    ''' message and never cancel the close.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim _assembly As Assembly
        Dim _path As String
        _assembly = Assembly.GetExecutingAssembly
        _path = _assembly.Location
        Dim _path2 As String
        _path2 = _path
        Dim p As String = System.IO.Path.GetDirectoryName(_path)
        Dim direccionCarpeta As New FileInfo(p + "\ElriVo.xml")
        Dim documentoXML As XmlDocument
        documentoXML = New XmlDocument
        documentoXML.Load(direccionCarpeta.FullName)
        For Each nodo As XmlNode In documentoXML.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Ventas" Then

                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color1 and Color2 are stored as they are, and Configuraciones reads them
                    ' back through Color.FromName, so they need to hold colour names.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        documentoXML.Save(direccionCarpeta.FullName)
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        '---VARIABLES PARA ACTUALIZAR AUTORIZAR
        If autorizavenci = 1 Or autorizalimi = 1 Then
            ' The authorisation is cleared for this machine, company, user and the branch in
            ' TextBox17.Tag, and only when a due-date or limit authorisation flag was set to 1.
            If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list of the distinct values that Extrae returns, with
    ''' arguments 1 and 6, for each sale line's Codigo, kept in order of first appearance. Example:
    ''' values X, Y, X for three lines give the rows X and Y. Each line is checked against every row
    ''' already added. When detVentas is empty, detVentas2 is not rebuilt and keeps its earlier
    ''' contents.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        Dim totalreccantidadpadre As Integer
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim codigovent2 As New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(codigovent2)
            totalreccantidadpadre = detVentas.Rows.Count

            For m = 1 To totalreccantidadpadre
                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                For i As Integer = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(i - 1)("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim total As Integer
                    Dim newRow As DataRow
                    total = detVentas2.Rows.Count + 1
                    newRow = detVentas2.NewRow()
                    detVentas2.Rows.Add(newRow)
                    detVentas2.Rows(total - 1)("Codigo") = madre
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Scrolling the detail grid sends focus to TxtMoneda3 while a sale is being edited (cmdGrabar
    ''' enabled), and otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and puts the current cell on the last
    ''' row, column 0. The row count comes from the detCobranza field. With no rows, the table
    ''' styles are cleared and the grid is left unbound. Any exception is swallowed, leaving the
    ''' grid as it was at that point.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim ultimo As Integer
                ultimo = detCobranza.Rows.Count - 1
                Dim dg As New DataGridCell(ultimo, 0)
                DgCuotas.CurrentCell = dg
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The installments grid is refreshed each time Panel1 becomes visible, not when it is hidden.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer dialog modally, starting from the current TextBox2 text. On OK it copies
    ''' the text back and calls TextBox2_Validated directly, passing Nothing as the event arguments,
    ''' so the customer is looked up without a focus change. Otherwise focus goes back to TextBox2.
    ''' </summary>
    Public Sub CargarCliente()
        Dim clientemostrador As New ClienteMostrador2
        Dim sentFuncion As New Funcion.Funcion

        ' Reset so that any key left by an earlier table search is cleared before the dialog runs.
        Campo_clave_tablas = 0

        clientemostrador.TextBox2.Text = TextBox2.Text

        clientemostrador.TextBox2.Focus()
        clientemostrador.ShowDialog()
        If clientemostrador.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = clientemostrador.TextBox2.Text
            Call TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        clientemostrador.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox9. Asc gives 0 only for the null character, which is swallowed.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Asks for a frequency in days. Val turns non-numeric text into 0. The installment count is
    ''' then set to 0, and TextBox22 gets the date in TextBox5 plus that many days; for example, 30
    ''' gives the date thirty days after it. TextBox5 must hold a readable date, or CDate throws.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frmvencimineto As New frmVencimiento
        frmvencimineto.TextBox19.Focus()
        frmvencimineto.ShowDialog()
        frecuencia = Val(frmvencimineto.TextBox19.Text)
        frmvencimineto.Dispose()

        cantidadcuotas = 0

        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' The product code reaches the stock window through its Tag; the window is shown modally and
    ''' disposed when it closes.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim frmExistencias As New existencias
        frmExistencias.Tag = codigo_producto
        frmExistencias.ShowDialog()
        frmExistencias.Dispose()
    End Function
    ''' <summary>
    ''' After a Yes, the printer name is looked up only when Principal.nomImpresora is empty. The
    ''' last row returned wins, and the name stays in Principal.nomImpresora for later prints.
    ''' Lookup errors are swallowed, and an empty name leads to the message below.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(Principal.nomImpresora)
            End If
        End If
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the folder of DsBalance.xsd: when the application path ends in "bin", four characters
    ''' (the separator and "bin") are cut, so "X\bin" becomes "X". A path shorter than three
    ''' characters makes Substring throw, and with no Catch the exception propagates. detRemision is
    ''' rebuilt and shown in the Remision dialog before the report data is built from it.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim sistema As New Funcion.Sistema
        Dim informe As New SentInformes.Informes
        Dim rptDoc As New impRemision
        Dim strReportPath As String
        strReportPath = sistema.AppPath(False)
        Dim folder As String
        Try
            folder = strReportPath.Substring(strReportPath.Length - 3, 3)
            If folder = "bin" Then
                strReportPath = strReportPath.Substring(0, strReportPath.Length - 4)
            End If
        Finally
        End Try
        strReportPath = strReportPath & "\DsBalance.xsd"

        MakeTableRemision()
        MakeDataSetRemision()
        Dim DevRemision As New Remision()
        DevRemision.Tag = detRemision
        DevRemision.ShowDialog()
        DevRemision.Dispose()
        rptDoc.SetDataSource(informe.ImpRemision(strReportPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        rptDoc.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy, with start and end page both 0, on the printer given.
        rptDoc.PrintToPrinter(1, False, 0, 0)
        rptDoc.Close()
        rptDoc.Dispose()
    End Sub

    ''' <summary>
    ''' Creates a new, empty detRemision on each call, replacing the earlier table. Its columns
    ''' match the detVentas columns that MakeDataSetRemision copies; Cantidad is kept as text.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Int16))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))

        detRemision.Columns.Add(Lin)
        detRemision.Columns.Add(Codigo)
        detRemision.Columns.Add(Descripcion)
        detRemision.Columns.Add(Cantidad)
        detRemision.Columns.Add(Eliminado)
        detRemision.Columns.Add(CodProducto)
    End Sub

    ''' <summary>
    ''' Copies every detVentas row, including those whose Eliminado flag is set, since the flag is
    ''' copied and not filtered. Lin is the 1-based position of each row. Indexing the new row by
    ''' lin - 1 finds it only because rows are appended to a table that starts empty, so
    ''' MakeTableRemision must run first.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim newRow As DataRow
        Dim i, total As Integer
        total = detVentas.Rows.Count
        For i = 1 To total
            Dim lin As Integer
            lin = detRemision.Rows.Count + 1
            newRow = detRemision.NewRow()
            newRow("Lin") = lin
            detRemision.Rows.Add(newRow)
            detRemision.Rows(lin - 1)("Codigo") = detVentas.Rows(i - 1)("Codigo")
            detRemision.Rows(lin - 1)("Descripcion") = detVentas.Rows(i - 1)("Descripcion")
            detRemision.Rows(lin - 1)("Cantidad") = detVentas.Rows(i - 1)("Cantidad")
            detRemision.Rows(lin - 1)("Eliminado") = detVentas.Rows(i - 1)("Eliminado")
            detRemision.Rows(lin - 1)("CodProducto") = detVentas.Rows(i - 1)("CodProducto")
        Next
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox29; a null character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox29.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between TextBox18 and TextBox29.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub
    Private Sub textbox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub
    ''' <summary>
    ''' Each click reloads the maximum discount for TextBox3.Tag, this machine and the branch,
    ''' replacing whatever was typed in the box.
    ''' </summary>
    Private Sub TxtMoneda17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Click
        TxtMoneda17.Text = sentdetpc.MaximoDescuento(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
    End Sub
End Class
End Namespace
