' Lookup dialogs, price suggestion, client balance totals, discount application and per-user
' window settings for the sales quote form. The lookup helpers set the shared Principal search
' fields and open a BuscarCodigo dialog. The chosen key ends up in MdBuscador.Campo_clave_tablas,
' where 0 means nothing was picked, or goes straight into the form. The confirmation helpers leave
' the typed answer, trimmed and upper-cased, in sino or sinodesc for the caller to test. Most
' field handlers act only while cmdGrabar is enabled, which is how the form marks edit mode.
' ElriVo.xml is read by Configuraciones and rewritten on every close.
Imports System.IO
Imports BD.Datos
Imports System.Xml
Imports System.ComponentModel

Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of the invoice and promissory-note balance readers used by
    ''' saldoclienteSoloFacturayPagare.
    ''' </summary>
    Private SentSaldoCliente As SentSaldoCliente.SaldoCliente
    ''' <summary>
    ''' Price rows of the product being quoted, refilled by each SugerirPrecio call and scanned by
    ''' its five-pass match.
    ''' </summary>
    Dim detPrecio As DataTable
    ''' <summary>
    ''' Colour names written to the PresupuestoVentasColor1 and PresupuestoVentasColor2 keys when
    ''' the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Shared reader; saldoclienteSoloFacturayPagare closes it before reusing it for the second
    ''' query.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Client type compared with each price row's codtipocliente in every SugerirPrecio pass.
    ''' </summary>
    Dim tipocliente As Long
    ''' <summary>
    ''' Running balance in the common currency, reset to zero at the start of each
    ''' saldoclienteSoloFacturayPagare call.
    ''' </summary>
    Dim totalsaldo As Decimal
    ''' <summary>
    ''' Scratch values for RecargarCantidadMadre: the current row's parent code and the one it is
    ''' compared against.
    ''' </summary>
    Dim madre As String
    Dim madretabla As String
    ''' <summary>
    ''' One row per distinct parent code from detPresupuestoVentas, in order of first appearance;
    ''' rebuilt only when the detail has rows.
    ''' </summary>
    Dim detPresupuestoVentas2 As DataTable
    ''' <summary>
    ''' Form-level loop counter and flags used by RecargarCantidadMadre; ban becomes 1 when the
    ''' parent code is already listed.
    ''' </summary>
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim porcen As Decimal                 ''Porcentaje de descuento
    ''' <summary>
    ''' Answer typed into the last yes/no dialog; empty when the dialog was closed without input,
    ''' which callers treat like NO.
    ''' </summary>
    Dim sino As String
    ''' <summary>
    ''' Answer from the discount-printing dialog, kept apart from sino so the two questions don't
    ''' overwrite each other.
    ''' </summary>
    Dim sinodesc As String


    ''' <summary>
    ''' Opens the most-recent-style product lookup and, when a key was chosen, copies its number and
    ''' description into TextBox9 and TextBox10.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim B As BuscarCodigo
        Dim funcion_local As Funcion.Funcion
        Dim cadena As String
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        If cadena = "0" Then
            cadena = "1"
        End If

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA",
                                       "", "", "", "", "", "", "",
                                       "", "", "", "", "")


        ' A zero key means the lookup returned nothing, so both boxes keep their previous
        ' contents.
        If (MdBuscador.Campo_clave_tablas <> 0) Then

            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If
    End Sub


    ''' <summary>
    ''' Product lookup that joins the product line so each entry reads as product description, dash,
    ''' line description; the chosen key is left in MdBuscador.Campo_clave_tablas.
    ''' </summary>
    Sub buscar_producto()
        Dim B As BuscarCodigo
        Dim funcion_local As Funcion.Funcion
        B = New BuscarCodigo

        funcion_local = New Funcion.Funcion
        ' Reset first so a cancelled dialog leaves 0, the value callers use to mean nothing
        ' chosen.
        MdBuscador.Campo_clave_tablas = 0

        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        B.sentencia_where = "P.CODEMPRESA = "
        B.Text = "Producto"
        B.ShowDialog()

        If B.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As New parametros
            resultado = B.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = resultado.CodBuscar

        End If
        B.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user pick a saved quote of the current price type and loads it into the form.
    ''' </summary>
    Sub BuscarPresupuestoXNumero()

        Dim B As BuscarCodigo
        Dim funcion_local As Funcion.Funcion
        B = New BuscarCodigo

        funcion_local = New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0

        Principal.CodigoBus = "CODPRESUPUESTO"
        ' Each entry shows the quote number plus CONTADO or CREDITO for MODALIDADPAGO 0 or 1, and
        ' the date shown as dd/mm/yyyy by style 103.
        Principal.DescripcionBus = "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        Principal.NombretablaBus = "PRESUPUESTOVENTAS"

        ' Quotes with ESTADO 5 are left out, and only quotes whose TIPOPRECIO equals the form's
        ' tipoPrecio are offered.
        B.sentencia_where = "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND CODEMPRESA = "
        B.Text = "Presupuesto"
        B.ordenCodigo.Text = "Fecha"

        B.ShowDialog()

        If B.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As New parametros
            resultado = B.ResultadoBusqueda

            TextBox1.Text = resultado.CodBuscar

            Dim num As Long = resultado.CodBuscar

            ' Order matters: the header is bound to the chosen key first, CargarDatos is raised,
            ' and only then is the detail loaded.
            AsignarDataBindsBuscar(num)

            CargarDatos = True

            CargarDetalle()

        End If
        B.Dispose()

    End Sub



    ''' <summary>
    ''' General lookup over any table: the arguments fill the shared Principal search fields, and
    ''' the chosen key lands in MdBuscador.Campo_clave_tablas, or 0 on cancel.
    ''' </summary>
    Sub buscar_tabla(nombre_tabla As String, campo_para_busqueda As String, nombre_campo_codigo As String, nombre_campo_numcodigo As String)
        Dim B As BuscarCodigo
        Dim funcion_local As Funcion.Funcion
        B = New BuscarCodigo

        funcion_local = New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"

        B.Text = nombre_tabla
        B.ShowDialog()

        If B.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As New parametros
            resultado = B.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = resultado.CodBuscar

        End If
        B.Dispose()

    End Sub

    ''' <summary>
    ''' Suggests a unit price for the product in five passes over its price rows, each less strict
    ''' than the last, and stops at the first pass with a match. Pass 1 needs the same client type,
    ''' the TextBox6 currency and the TextBox14 priority. Pass 2 drops the priority. Passes 3 and 4
    ''' accept the TextBox15 or TextBox16 currency and convert it. Pass 5 needs only the client
    ''' type. The result goes to TxtMoneda4, or 0 when no row matches.
    ''' </summary>
    Sub SugerirPrecio(codigo As Long)
        Dim y As Integer
        Dim i As Integer
        Dim sumporc As Decimal
        Dim precio As Decimal
        Dim vent As Decimal
        Dim cotc As Decimal
        Dim cotv As Decimal
        Dim moneda As Long

        'PRECIO
        Dim ds As DataSet = sentPresupuestoVenta.Producto_Precio(codigo, Principal.EmpCodigo)
        detPrecio = ds.Tables("Table")

        sumporc = 0
        i = 1
        Do
            For y = 0 To detPrecio.Rows.Count - 1
                moneda = detPrecio.Rows(y).Item("codmoneda")
                ' Runs for every row, matched or not, with that row's currency, so the decimals
                ' and exchange rate in use follow the row being checked.
                DecimalPrecio(moneda)
                CotizacionMonedaPrecio(moneda)
                txtPrecio.Text = detPrecio.Rows(y).Item("precioventa")
                precio = txtPrecio.Text
                Select Case i
                    Case 1
                        If detPrecio.Rows(y).Item("codtipocliente") = tipocliente And detPrecio.Rows(y).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(y).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(y).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            sumporc = txtPrecio.Text
                            ' Setting i to 5 ends the search: it rises to 6 after the For loop and
                            ' the Do condition fails.
                            i = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(y).Item("codtipocliente") = tipocliente And detPrecio.Rows(y).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(y).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            sumporc = txtPrecio.Text
                            i = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(y).Item("codtipocliente") = tipocliente And detPrecio.Rows(y).Item("codmoneda") = TextBox15.Tag Then
                            vent = TxtMoneda1.Text
                            cotv = TxtMoneda24.Text
                            ' Converts the price as precio times TxtMoneda24 divided by
                            ' TxtMoneda1, rounded by Ajuste. For example, 10 with rates 7000 and 1
                            ' gives 70000.
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotv / vent, canDecimales)
                            sumporc = txtPrecio.Text
                            i = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(y).Item("codtipocliente") = tipocliente And detPrecio.Rows(y).Item("codmoneda") = TextBox16.Tag Then
                            vent = TxtMoneda1.Text
                            cotv = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotv / vent, canDecimales)
                            sumporc = txtPrecio.Text
                            i = 5
                            Exit For
                        End If
                    ' Unlike the other passes this one has no Exit For, so when several rows match
                    ' the client type the last one sets the price.
                    Case 5
                        If detPrecio.Rows(y).Item("codtipocliente") = tipocliente Then
                            vent = TxtMoneda1.Text
                            cotv = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cotv / vent, canDecimales)
                            sumporc = txtPrecio.Text
                            i = 5
                        End If
                End Select
            Next y
            i = i + 1
        Loop While i <= 5

        TxtMoneda4.Text = sumporc
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub


    ''' <summary>
    ''' Adds up the client's open invoice and promissory-note balances, each multiplied by its row's
    ''' cotizacion1, into totalsaldo. The client key comes from TextBox2.Tag.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()

        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)

        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()


        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)

        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Keyboard filter for the branch number. Keys outside the allowed list are swallowed. Enter
    ''' moves on to TextBox3, and * opens the branch lookup instead of being typed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim unicode As Int16
        Dim lista As Object

        unicode = Asc(e.KeyChar)

        lista = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & Chr(42)
        ' Any character not in the list becomes 0, and the final check turns 0 into e.Handled, so
        ' the key is discarded.
        If InStr(lista, Chr(unicode)) = 0 Then            'InStr busca la primera ocurrencia
            unicode = 0
        End If

        If unicode = 13 Then
            TextBox3.Focus()
        End If

        ' 42 is the asterisk from the list. It is zeroed so it never reaches the box.
        If unicode = 42 Then                  ''Presiona *
            unicode = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Uses the key left by buscar_tabla; if the lookup was cancelled that key is 0 and
            ' both fields get whatever the description query returns for 0.
            TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)

        End If

        If unicode = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                ' Up keeps focus in this box; Down moves to the next field, TextBox3.
                TextBox17.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In edit mode, turns the typed branch number into its key in Tag and shows its description;
    ''' an unknown number gives Tag 0, a message and focus back on the box.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated

        If Me.cmdGrabar.Enabled = True Then

            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            ' Cleared first so a failed check doesn't leave the previous branch's description
            ' showing.
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the window state and the two gradient colours from ElriVo.xml next to the executable.
    ''' Every add element under configuration/Usuario must carry key and value attributes.
    ''' </summary>
    Sub Configuraciones()
        Dim File As FileInfo                        'para ubicarlo en la ruta del ejecutable
        Dim DocXML As XmlDocument
        Dim NodoXML As XmlNode

        ' The settings file sits in the executable's folder, found from the running assembly's
        ' location rather than the working directory.
        File = New FileInfo(IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\ElriVo.xml")
        DocXML = New XmlDocument
        DocXML.Load(File.FullName)

        ' Children of Usuario with any other element name are skipped; for add elements each key
        ' is checked against all three setting names.
        For Each NodoXML In DocXML.Item("configuration").Item("Usuario")
            If NodoXML.Name = "add" Then
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' Only the exact text 1 maximises; any other value opens the form in normal
                    ' size.
                    If NodoXML.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    ' The value is a colour name; Color.FromName does not throw on an unknown
                    ' name.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and Color1 and Color2 back to ElriVo.xml on every close. Only keys
    ''' already in the file are updated, and none are added.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim File As FileInfo                        'para ubicarlo en la ruta del ejecutable
        Dim DocXML As XmlDocument
        Dim NodoXML As XmlNode
        ' The file is reloaded at close rather than reused from Configuraciones, so the other keys
        ' keep the values on disk.
        File = New FileInfo(IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\ElriVo.xml")
        DocXML = New XmlDocument
        DocXML.Load(File.FullName)

        For Each NodoXML In DocXML.Item("configuration").Item("Usuario")
            If NodoXML.Name = "add" Then
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' Any state other than maximised, minimised included, is saved as 0.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoXML.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoXML.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    NodoXML.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    NodoXML.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saves over the same file in place.
        DocXML.Save(File.FullName)
    End Sub
    ''' <summary>
    ''' Rebuilds detPresupuestoVentas2 as the list of distinct parent codes in the quote detail.
    ''' Each parent code is what Funcion.Cadenas.Extrae returns for the row's Codigo with arguments
    ''' 1 and 6.
    ''' </summary>
    Sub RecargarCantidadMadre()

        'Carga los items madres para recalcular el descuento

        Dim i As Integer
        Dim j As Integer
        con = 0
        ban = 0
        ' With an empty detail the table is not rebuilt, so detPresupuestoVentas2 keeps whatever
        ' the previous call left in it.
        If detPresupuestoVentas.Rows.Count > 0 Then

            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")          'genera el datatable de registros temporales
            Dim NewCol1 As DataColumn
            NewCol1 = New DataColumn("Codigo", GetType(String))
            detPresupuestoVentas2.Columns.Add(NewCol1)

            'Carga los items madres para recalcular el descuento

            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' Linear search of the codes gathered so far; a match sets ban and the code is not
                ' added again. For example, three rows giving A, B, A leave two rows, A and B.
                For j = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(j - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    ' The new row's index equals the old count, so i - 1 addresses the row just
                    ' added.
                    i = detPresupuestoVentas2.Rows.Count + 1
                    Dim newRowMov As DataRow
                    newRowMov = detPresupuestoVentas2.NewRow()
                    detPresupuestoVentas2.Rows.Add(newRowMov)
                    detPresupuestoVentas2.Rows(i - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub


    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Scrolling the grid moves focus out of it: to TxtMoneda3 in edit mode, otherwise to the New
    ''' button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Applies the discount percentage in TxtMoneda17 to every detail line and refreshes totals,
    ''' only in edit mode while the save button reads &amp;Grabar or &amp;GrabarMod.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated
        Dim indice As Integer
        Dim preciobruto As Decimal
        Dim precioneto As Decimal
        Dim Descuento As Decimal
        Dim cantidad As Decimal
        Dim selDesc As Boolean
        Dim poriva As Decimal
        Dim iva As Decimal
        Dim precioivaitem As Decimal
        Dim precioiva As Decimal
        Dim precionetoiva As Decimal
        Dim cantproducto As Decimal
        Dim cantcomprada As Decimal
        Dim codproducto As Long
        Dim estado As Long

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda17.Text.Length = 0 Then
                    ' An empty box is treated as a 0 percent discount, so the conversion to
                    ' Decimal below doesn't fail.
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                ' With price type 1 a positive discount needs confirmation; NO or an empty answer
                ' resets it to 0 and leaves before any line is touched.
                If porcen > 0 And tipoPrecio = 1 Then
                    Call confirmardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If

                If detPresupuestoVentas.Rows.Count > 0 Then
                    Dim seguir As Boolean
                    seguir = True
                    For indice = 0 To detPresupuestoVentas.Rows.Count - 1
                        codproducto = detPresupuestoVentas.Rows(indice).Item("codproducto")
                        estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo)
                        ' A product whose status is "OFE" blocks any positive discount. The
                        ' discount drops to zero and is reapplied from the first line, and the
                        ' message below is shown.
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", estado, Principal.EmpCodigo) = "OFE" Then
                            If porcen > 0 Then
                                seguir = False
                                porcen = 0
                                indice = -1
                                Continue For
                            End If
                        End If
                        ' For each line: unit discount = bruto x porcen / 100 and line discount =
                        ' cantidad x that. For example, 3 units at 1000 with 10 percent give 100
                        ' off each, Descuento 300 and neto 900. The local named iva here holds the
                        ' unit discount.
                        cantidad = detPresupuestoVentas.Rows(indice).Item("cantidad")
                        preciobruto = detPresupuestoVentas.Rows(indice).Item("precioventabruto")
                        iva = preciobruto * porcen / 100
                        iva = Math.Round(iva, canDecimales)
                        Descuento = cantidad * preciobruto * porcen / 100
                        Descuento = Math.Round(Descuento, canDecimales)
                        detPresupuestoVentas.Rows(indice).Item("PorDesc") = porcen
                        detPresupuestoVentas.Rows(indice).Item("Descuento") = Descuento
                        detPresupuestoVentas.Rows(indice).Item("precioventaneto") = detPresupuestoVentas.Rows(indice).Item("precioventabruto") - iva
                        If detPresupuestoVentas.Rows(indice).Item("poriva") > 0 Then
                            ' When TextBox11 holds 1, the neto is treated as VAT-inclusive and the
                            ' VAT is taken out: 900 at 10 percent becomes 900 / 1.1 = 818.18 with
                            ' two decimals.
                            If TextBox11.Text = 1 Then '' extrae el iva del precio del producto, lo inverso es (WHEN ROUND(PrecioNeto + IVA,1) THEN PrecioNeto)
                                precionetoiva = detPresupuestoVentas.Rows(indice).Item("precioventaneto")
                                poriva = detPresupuestoVentas.Rows(indice).Item("poriva")
                                precioiva = Math.Round(precionetoiva / ((100 + poriva) / 100), canDecimales)
                                detPresupuestoVentas.Rows(indice).Item("precioventaneto") = precioiva
                            End If
                            ' The line's iva column is cantidad x neto x poriva / 100 without
                            ' rounding; for example 3 x 818.18 x 10 / 100 = 245.454. Lines with
                            ' poriva 0 keep their previous iva value.
                            precioivaitem = cantidad * detPresupuestoVentas.Rows(indice).Item("precioventaneto") * detPresupuestoVentas.Rows(indice).Item("poriva") / 100
                            detPresupuestoVentas.Rows(indice).Item("iva") = precioivaitem
                        End If
                        Call MakeTotales()
                    Next

                    ' After an OFE product forced the restart, all lines now carry a zero
                    ' discount; the box is cleared and focused so the user sees the refusal.
                    If seguir = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks whether the discount should be given to the wholesale client and leaves the trimmed,
    ''' upper-cased answer in sino.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim fm As frmMensajeSiNo

        fm = New frmMensajeSiNo

        ' Reset before the dialog so that closing it without typing leaves an empty answer rather
        ' than an earlier one.
        sino = ""
        fm.TextBox19.Focus()
        fm.Text = "Confirmación de Descuento "
        fm.Label35.Text = "ESTA SEGURO DE OTORGAR ESTE DESCUENTO"
        fm.Label1.Text = "A CLIENTE MAYORISTA ?"

        fm.ShowDialog()

        sino = fm.TextBox19.Text.Trim().ToUpper()
        fm.Dispose()
    End Sub


    ''' <summary>
    ''' Opens the stock dialog for the given product, passing the product code through the form's
    ''' Tag, and waits until it closes.
    ''' </summary>
    Function verexistencias(codigo_producto As Long) As Object

        Dim f As existencias
        f = New existencias
        Dim stock As String


        f.Tag = codigo_producto
        f.ShowDialog()
        f.Dispose()
    End Function
    ''' <summary>
    ''' Opens the counter-client form prefilled with the number in TextBox2. On OK it re-runs
    ''' TextBox2_Validated, passing Nothing as the event arguments, so the client data reloads; on
    ''' cancel focus returns to TextBox2.
    ''' </summary>
    Sub CargarCliente()

        Dim C As ClienteMostrador
        Dim funcion_local As Funcion.Funcion
        C = New ClienteMostrador

        funcion_local = New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        C.txtNumCliente.Text = TextBox2.Text
        C.txtApellido.Focus()
        C.ShowDialog()

        If C.DialogResult = Windows.Forms.DialogResult.OK Then
            Call TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        C.Dispose()

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the discount-printing question and leaves the trimmed, upper-cased reply in sinodesc.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim fm As frmMensajeImprimeDesc

        fm = New frmMensajeImprimeDesc

        sinodesc = ""
        fm.TextBox19.Focus()

        fm.ShowDialog()
        sinodesc = fm.TextBox19.Text.Trim().ToUpper()

        fm.Dispose()

    End Sub
    ''' <summary>
    ''' Warns that the product lacks enough stock and asks whether to quote it anyway; the answer
    ''' goes to sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim fm As frmMensajeSiNo

        fm = New frmMensajeSiNo

        sino = ""
        fm.TextBox19.Focus()
        fm.Text = "ADVERTENCIA "
        fm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        fm.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "

        fm.ShowDialog()

        sino = fm.TextBox19.Text.Trim().ToUpper()

        fm.Dispose()
    End Sub
    ''' <summary>
    ''' Shows the same insufficient-stock question and stores the reply in sino, like the previous
    ''' helper.
    ''' </summary>
    Private Sub confirmarImpresionDirecta()
        Dim fm As frmMensajeSiNo

        fm = New frmMensajeSiNo

        sino = ""
        fm.TextBox19.Focus()
        fm.Text = "ADVERTENCIA "
        fm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        fm.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "

        fm.ShowDialog()

        sino = fm.TextBox19.Text.Trim().ToUpper()

        fm.Dispose()
    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

End Class
End Namespace
