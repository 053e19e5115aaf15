' Holds the sales form's product and sale searches, price suggestion, customer balance, branch
' entry, stored window settings and close-time cleanup. Most lookups go through
' buscar_Tabla_Ultimo, and their results come back in the shared fields campo_clave_tablas,
' campo_numero_tablas and campo_descripcion_tablas, where a key of 0 means nothing was chosen.
' buscar_tabla instead sets Principal's search fields before it opens BuscarCodigo.
' Configuraciones reads the window state and colours from ElriVo.xml, and Ventas_Closing writes
' them back before it deactivates the machine. Option Compare Text makes every plain string
' comparison here case-insensitive, including the code checks in RecargarCantidadMadre.
Option Compare Text

Imports Funcion.Funcion
Imports System
Imports System.IO
Imports System.Data
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Brushes
Imports SentTransferencia
Imports SentOrdenCompra
Imports sentAutorizacionPresupuesto
Imports SentAutorizacion
Imports sentAutorizacionVenta
Imports System.Runtime.InteropServices
Imports System.Globalization

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a product search over products, branch stock, prices and client types, filtered by
    ''' tipoprecio. It shows the summed stock and a price converted to the form's currency with a
    ''' tax percentage added.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim tipocambio As String
        Dim tas As String
        tipocambio = TxtMoneda1.Text
        ' The displayed numbers use dots for thousands and a comma for decimals, so "1.234,50"
        ' becomes "1234,50", then "1234.50", and NumeroSQL keeps "1234.50" for the SQL text.
        tipocambio = tipocambio.Replace(".", "")
        tipocambio = tipocambio.Replace(",", ".")
        tipocambio = NumeroSQL(tipocambio)
        ' The rate is a divisor in the price query, so a zero rate is sent as 1.
        If Val(tipocambio) = 0 Then
            tipocambio = "1"
        End If
        ' The tax percentage comes from TxtMoneda19 when Principal.CALCIVA is 0 and from
        ' TxtMoneda22 otherwise. It then gets the same separator swap as the rate.
        If Principal.CALCIVA = 0 Then
            tas = TxtMoneda19.Text
        Else
            tas = CDec(TxtMoneda22.Text)
        End If
        tas = tas.Replace(".", "")
        tas = tas.Replace(",", ".")
        tas = NumeroSQL(tas)
        ' When the price's currency differs from TextBox6.Tag, the price is multiplied by the
        ' latest quote for the date in TextBox5, divided by the rate and then has tas percent
        ' added. Otherwise only tas is added, so a price of 100 with tas 10 shows 110. Quotes
        ' inside literals are doubled so the text stays one SQL string.
        buscar_Tabla_Ultimo("PRODUCTOS P " _
                            & "LEFT OUTER JOIN PRODUCTOSUCURSAL PS " _
                            & "ON P.CODPRODUCTO = PS.CODPRODUCTO " _
                            & "LEFT OUTER JOIN PRECIO PR " _
                            & "ON P.CODPRODUCTO = PR.CODPRODUCTO " _
                            & "LEFT OUTER JOIN TIPOCLIENTE TC " _
                            & "ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", _
                            "MAX(P.DESPRODUCTO)", _
                            "MAX(P.CODPRODUCTO)", _
                            "MAX(P.CODIGOBARRA)", _
                            "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & CStr(tipoprecio).Replace("'", "''") & "' AND P.CODEMPRESA =", _
                            "P.CODPRODUCTO", _
                            "", _
                            "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", _
                            "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " _
                            & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA)," _
                            & "CAST('" & TextBox5.Text.Trim().Replace("'", "''") & "' AS DATETIME))/" & tipocambio & ") + " _
                            & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA)," _
                            & "CAST('" & TextBox5.Text.Trim().Replace("'", "''") & "' AS DATETIME))/" & tipocambio & " * " & tas & " /100)," & canDecimales & "),18," & canDecimales & ")) " _
                            & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & tas & "/100),18," & canDecimales & ")) END ", _
                            "Precio " & StrConv(Me.Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "", "", "")
        ' A non-zero key means a row was picked, so its number and description fill TextBox9 and
        ' TextBox10.
        If Not campo_clave_tablas = 0 Then
            TextBox9.Text = campo_numero_tablas
            TextBox10.Text = campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Number and gives back the invariant text,
    ''' so the value can sit in SQL whatever the machine's culture. Text that does not parse becomes
    ''' "0", for example "abc" gives "0" and "12.5" stays "12.5".
    ''' </summary>
    Private Function NumeroSQL(ByVal valor As String) As String
        Dim numero As Decimal
        If Not Decimal.TryParse(valor, NumberStyles.Number, CultureInfo.InvariantCulture, numero) Then
            numero = 0
        End If
        Return numero.ToString(CultureInfo.InvariantCulture)
    End Function
    Sub BuscarXNumero()
        Dim buscar As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        buscar_Tabla_Ultimo("VENTAS V", "(RTRIM(V.NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Buscar Ventas", "V.ESTADO <> 5 /* AND V.tipoprecio = " & tipoprecio & " " _
                            & "AND v.codventa not in (select prs.codventas from presupuestoventas prs where prs.codventas is not null)*/ AND V.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' "0" is left when the search is cancelled. Any other key is shown in TextBox1 and the
        ' sale is loaded through AsignarDataBindsBuscar.
        If Not campo_clave_tablas = "0" Then
            TextBox1.Text = campo_clave_tablas
            AsignarDataBindsBuscar(CLng(campo_clave_tablas))
        End If
    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscar As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion


        ' These Principal fields are set before ShowDialog so they hold this table's names while
        ' the dialog is open.
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        ' The key is reset before the dialog opens, so a cancel leaves "0" for the caller to test.
        campo_clave_tablas = "0"
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            With buscar.ResultadoBusqueda()
                campo_clave_tablas = .CodBuscar
            End With
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is freed here after its
        ' result has been read.
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Tries up to five passes over the product's price rows, each looser than the last. Pass 1
    ''' needs the client type, the sale currency TextBox6.Tag and priority TextBox14.Tag. Pass 2
    ''' needs the type and currency. Passes 3 and 4 need the type and currency TextBox15.Tag or
    ''' TextBox16.Tag. Pass 5 needs only the type. If no row matches, the suggestion stays 0.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long)
        Dim i, j As Integer
        Dim preciosug, auxprecio As Decimal
        Dim precmoneda As Long
        Dim dsdet As DataSet = sentVentas.PreciosProducto(codigo, Principal.EmpCodigo).DataSet
        detPrecio = dsdet.Tables("Table")
        preciosug = 0
        j = 1
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                precmoneda = detPrecio.Rows(i)("codmoneda")
                ' These two calls run for every row visited, before the match test.
                DecimalPrecio(precmoneda)
                CotizacionMonedaPrecio(precmoneda)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                auxprecio = CDec(txtPrecio.Text)
                Select Case j
                    Case 1
                        ' A match in passes 1 to 4 sets j to 5 and leaves the row loop. The j + 1
                        ' below makes it 6, which ends the Do loop.
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            preciosug = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            preciosug = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            ' The price is scaled by TxtMoneda24 over TxtMoneda1: 20 * 7000 / 3500
                            ' gives 40, which is passed to Ajuste with canDecimales. A zero in
                            ' TxtMoneda1 throws DivideByZeroException.
                            Dim dam As Decimal = CDec(TxtMoneda1.Text)
                            Dim dar As Decimal = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste((auxprecio * dar) / dam, canDecimales)
                            preciosug = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Dim dam As Decimal = CDec(TxtMoneda1.Text)
                            Dim dar As Decimal = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste((auxprecio * dar) / dam, canDecimales)
                            preciosug = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 does not leave the row loop, so when several rows match the
                        ' client type, the last one sets the suggestion.
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente Then
                            Dim dam As Decimal = CDec(TxtMoneda1.Text)
                            Dim dar As Decimal = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste((auxprecio * dar) / dam, canDecimales)
                            preciosug = CDec(txtPrecio.Text)
                            j = 5
                        End If
                        Exit Select
                End Select
            Next
            j = j + 1
        Loop While 1 = 1 And j <= 5

        ' The suggestion is kept in precioventalista and also shown in TxtMoneda4.
        precioventalista = preciosug
        TxtMoneda4.Text = preciosug
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    ''' <summary>
    ''' Adds the customer's invoice balances and promissory-note balances, each multiplied by its
    ''' cotizacion1, for the customer in TextBox2.Tag. The shared reader dr is closed after each
    ''' query before it is reused.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()

        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        ' The bindings are cleared first so a binding cannot replace the computed total.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' The balance is summed over every row, but the due dates and counts are overwritten on each
    ''' row, so only the last row's values are used afterwards.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0

        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        Dim minimafecha1, minimafecha2 As String
        Dim cuenta1, cuenta2 As Integer
        While dr.Read
            totalsaldo = totalsaldo + dr("saldocliente")
            minimafecha1 = dr("vencimientofactura")
            minimafecha2 = dr("vencimientopagare")
            cuenta1 = dr("cuentafactura")
            cuenta2 = dr("cuentapagare")
        End While
        dr.Close()
        ' minimafecha is a field that is not reset here. When there are no promissory notes, an
        ' earlier value can still win the comparison with the invoice date. When there are no
        ' rows, it is left unchanged.
        If cuenta2 > 0 Then
            minimafecha = minimafecha2
        End If
        If cuenta1 > 0 Then
            If Not minimafecha = "" Then
                ' The earlier date is kept, for example an invoice due on 10 March against a note
                ' due on 5 March leaves 5 March. The strings are converted with the current
                ' culture.
                If Date.Compare(minimafecha1, minimafecha) < 0 Then
                    minimafecha = minimafecha1
                End If
            Else
                minimafecha = minimafecha1
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Keys not in the allowed set are swallowed by setting Caracter to 0 and marking the event
    ''' handled. The match ignores case. Enter moves focus to TextBox3 and is not swallowed. "*"
    ''' opens the branch search and is swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Caracter As Short
        Caracter = Asc(e.KeyChar)
        Dim FiltrodeSeleccion As Object
        FiltrodeSeleccion = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " *"
        If InStr(FiltrodeSeleccion, Chr(Caracter), CompareMethod.Text) = 0 Then
            Caracter = 0
        Else
            If Caracter = 13 Then
                Me.TextBox3.Focus()
            End If
            If Caracter = 42 Then
                buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' After a pick, the branch code goes to the Tag, its number to the text and its
                ' name to Label31.
                If Not campo_clave_tablas = 0 Then
                    TextBox17.Tag = campo_clave_tablas
                    TextBox17.Text = campo_numero_tablas
                    Label31.Text = campo_descripcion_tablas
                End If
                Caracter = 0
            End If
        End If
        If Caracter = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' The arrow keys move focus, Up to TxtMoneda17 and Down to TextBox3.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Only checks while the sale is editable (cmdGrabar enabled). Empty text is skipped.
        If Me.cmdGrabar.Enabled Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            ' The label is cleared first so a stale branch name does not stay after a failed
            ' lookup.
            Me.Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            ' Validar_Tabla returns 0 for an unknown branch number, so the user is told and focus
            ' goes back to the field.
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            End If
        End If
    End Sub

    Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        Dim strAsmName As String

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        strAsmName = asm.Location

        Dim pathXML As String
        pathXML = strAsmName
        pathXML = System.IO.Path.GetDirectoryName(strAsmName)

        ' ElriVo.xml must sit in the assembly's folder. Doc.Load throws if it is not there.
        Dim fi As New System.IO.FileInfo(pathXML & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(fi.FullName)

        Dim xnode As XmlNode

        ' Expects configuration/Usuario in ElriVo.xml beside the assembly. Every add node there
        ' needs key and value attributes, or GetNamedItem returns Nothing and the access throws.
        ' Colours are looked up by name.
        For Each xnode In Doc("configuration")("Usuario")

            If xnode.Name = "add" Then
                ' A value of "1" maximizes the form, and any other value gives the normal window
                ' state.
                If xnode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If xnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If xnode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub


    ''' <summary>
    ''' Updates the same nodes that Configuraciones reads and saves the file. Only existing add
    ''' nodes change, and none are created. An exception while loading or saving leaves the handler
    ''' before the machine is deactivated.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim asm As System.Reflection.Assembly
        Dim strAsmName As String

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        strAsmName = asm.Location

        Dim pathXML As String
        pathXML = strAsmName
        pathXML = System.IO.Path.GetDirectoryName(strAsmName)

        Dim fi As New System.IO.FileInfo(pathXML & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(fi.FullName)

        Dim xnode As XmlNode

        For Each xnode In Doc("configuration")("Usuario")

            If xnode.Name = "add" Then
                If xnode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xnode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    xnode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If xnode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    xnode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If

        Next
        Doc.Save(fi.FullName)


        ' Marks this machine inactive for the company, branch and user, and reports a failure in a
        ' message.
        If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If


        ' Authorisations are cleared only when at least one of the three authorisation flags is 1.
        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds detVentas2, with one row for each distinct value that Extrae returns for positions 1
    ''' to 6 of the Codigo of each detVentas row. Duplicates are found by scanning the rows already
    ''' added, ignoring case. When detVentas is empty, detVentas2 is not rebuilt and keeps its
    ''' previous rows.
    ''' </summary>
    Sub RecargarCantidadMadre()
        With Me



            con = 0
            ban = 0
            If detVentas.Rows.Count > 0 Then
                detVentas2 = New DataTable("detVentas2")
                Dim fila As Integer
                Dim dc As DataColumn
                Dim dr1 As DataRow

                dc = New DataColumn("Codigo", GetType(System.String))
                detVentas2.Columns.Add(dc)

                For m = 1 To detVentas.Rows.Count
                    madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                    ban = 0
                    For fila = 1 To detVentas2.Rows.Count 'verificar si ya lo cargue o no
                        madretabla = detVentas2.Rows(fila - 1)("Codigo")
                        If madretabla = madre Then
                            ban = 1
                            Exit For
                        End If
                    Next
                    If ban = 0 Then
                        ' The row is added before its Codigo is set, so its index is the count
                        ' before the add.
                        Dim uu As Integer = detVentas2.Rows.Count + 1
                        dr1 = detVentas2.NewRow
                        detVentas2.Rows.Add(dr1)
                        detVentas2.Rows(uu - 1)("Codigo") = madre
                    End If
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Scrolling moves focus off the grid, to TxtMoneda3 while editing and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binds DgCuotas to the detCobranza table of myDataSet2 and selects the first cell of the last
    ''' row. An empty table clears the styles and source instead. Any exception is caught and
    ''' dropped, so the grid keeps whatever state it reached.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try

            DgCuotas.DataSource = Nothing

            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim fila As Integer = detCobranza.Rows.Count - 1
                Dim columna As Integer = 0
                Dim celda As New DataGridCell(fila, columna)
                DgCuotas.CurrentCell = celda
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' The grid is refreshed only when the panel becomes visible, not when it is hidden.
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Opens the customer form. Van 0 creates a customer from the number typed in TextBox2. Any
    ''' other value opens the current customer for editing with the key fields disabled. After OK,
    ''' TextBox2_Validated reloads the customer into this form.
    ''' </summary>
    Sub CargarCliente(ByVal Van As Long)
        Dim TCliente As New ClienteMostrador2
        Dim objFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        If Van = 0 Then
            Dim cadacep As String
            Dim lon As Integer
            ' Letters, punctuation and spaces are rejected, while digits and "-" are accepted. The
            ' first rejected character stops the load with a message.
            cadacep = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + Chr(13) + " "
            Dim ik As Integer
            Dim car As String
            lon = Me.TextBox2.Text.Trim.Length
            For ik = 0 To lon - 1
                car = TextBox2.Text.Substring(ik, 1)
                If InStr(cadacep, car, CompareMethod.Text) Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next

            TCliente.TextBox2.Text = TextBox2.Text
            TCliente.TextBox4.Focus()

            If TCliente.DialogResult = DialogResult.OK Then
                Call TextBox2_Validated(Me, Nothing)
            Else
                Me.TextBox2.Focus()
            End If
        Else
            ' The code and Tag are copied across, the fields that identify the customer are
            ' disabled and cmdModificar is shown.
            TCliente.TextBox1.Text = TextBox2.Text
            TCliente.TextBox1.Tag = TextBox2.Tag
            TCliente.TextBox2.Enabled = False
            TCliente.TextBox4.Enabled = False
            TCliente.TextBox17.Enabled = False
            TCliente.TextBox18.Enabled = False
            TCliente.TextBox7.Enabled = False
            TCliente.cmdModificar.Visible = True
            TCliente.TextBox6.Focus()
        End If
        TCliente.ShowDialog()
        If TCliente.DialogResult = DialogResult.OK Then
            ' The customer is revalidated only when TextBox2 has text.
            If TextBox2.Text <> "" Then
                Call TextBox2_Validated(Me, Nothing)
            End If
        Else
            Me.TextBox2.Focus()
        End If
        TCliente.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Caracter As Short
        Caracter = Asc(e.KeyChar)
        ' Enter moves focus to TextBox20. Only a NUL character gives 0 and is marked handled.
        If Caracter = 13 Then
            Me.TextBox20.Focus()
        End If
        If Caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                Me.TextBox20.Focus()
        End Select
    End Sub

    Private Sub CargarVencimiento()
        Dim frmVence = New frmVencimiento
        frmVence.TextBox19.Focus()
        frmVence.ShowDialog()
        ' Val gives 0 for non-numeric input. The frequency is a number of days.
        frecuencia = Val(frmVence.TextBox19.Text)
        frmVence.Dispose()
        ' The instalment count resets to 0, and the due date is the sale date in TextBox5 plus the
        ' frequency, so 1 March with "30" gives 31 March.
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(CDbl(frecuencia))
    End Sub

    ''' <summary>
    ''' Shows the existencias form with the product code in its Tag. It returns no value.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim frmexiste = New existencias
        frmexiste.Tag = codigo_producto
        frmexiste.ShowDialog()
        frmexiste.Dispose()
    End Function
End Class

End Namespace
