' Holds part of a MetroForm that builds a sales detail table: it suggests a unit price for a
' product and price list, applies a percentage discount and IVA to every detail row, checks branch
' and price-list fields against lookup tables, and saves window size and colours to ElriVo.xml
' beside the assembly. Data passes through shared form fields rather than return values:
' SugerirPrecio fills precioventalista for TextBox21_Validated, and each confirmation dialog
' leaves the user's upper-cased answer in sino or sinodesc for the caller to test. Configuraciones
' reads the same XML entries that the Closing handler writes back.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.IO
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports System.Xml
Imports System.Reflection
Imports MetroFramework
Imports MetroFramework.Forms
Imports MetroFramework.Controls
Imports System.Net.Http
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Tries up to five passes over the product's price rows, each looser than the last, and keeps
    ''' the first match: list, currency in TextBox6.Tag and priority in TextBox14.Tag; then list and
    ''' that currency; then list and currency in TextBox15.Tag; then list and currency in
    ''' TextBox16.Tag; then list alone. Passes 3 to 5 convert the price, so 10 × 7300 / 7000 gives
    ''' 10.428…, which Ajuste rounds to canDecimales. If nothing matches, the result is 0.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i, indice As Integer
        Dim precionuevo, preciovieja, precioprd, pp2 As Decimal
        Dim prec As DataSet
        Dim codm As Long
        Dim PRECIO_LISTA As Long
        PRECIO_LISTA = CODIGO_LISTA
        prec = SentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = prec.Tables("Table")
        precionuevo = 0
        indice = 1
        Do

            For i = 0 To detPrecio.Rows.Count - 1
                codm = detPrecio.Rows(i).Item("codmoneda")
                ' Both helpers run for the row's currency before its price is read, so the
                ' conversion in passes 3 to 5 uses the values they leave in canDecimales and
                ' TxtMoneda24.
                DecimalPrecio(codm)
                CotizacionMonedaPrecio(codm)
                ' txtPrecio is overwritten on every row, matched or not, so after the loop it
                ' holds the last price examined, not necessarily the suggested one.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                preciovieja = txtPrecio.Text
                Dim listaFila As Decimal = detPrecio.Rows(i).Item("codlista")
                Select Case indice
                    Case 1
                        If (detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag) Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precionuevo = txtPrecio.Text
                            ' Setting indice to 5 makes the increment after the For give 6, which
                            ' ends the Do; the For is left so no later row replaces this price.
                            indice = 5
                            Exit For
                        End If
                        Exit Select
                    Case 2
                        If (detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag) Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precionuevo = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                        Exit Select
                    Case 3
                        If (detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag) Then
                            'cotizacionUSA
                            pp2 = TxtMoneda1.Text
                            ' cotizacionproductoprecio
                            precioprd = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((preciovieja * precioprd) / pp2, canDecimales)
                            precionuevo = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                        Exit Select
                    Case 4
                        If (detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag) Then
                            'cotizacionUSA
                            pp2 = TxtMoneda1.Text
                            ' cotizacionproductoprecio
                            precioprd = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((preciovieja * precioprd) / pp2, canDecimales)
                            precionuevo = txtPrecio.Text
                            indice = 5
                            Exit For
                        End If
                        Exit Select
                    Case 5
                        ' Pass 5 has no Exit For, so when several rows share the list, the last
                        ' matching row's converted price wins.
                        If (detPrecio.Rows(i).Item("CODLISTA") = (CODIGO_LISTA)) Then
                            'cotizacionUSA
                            pp2 = TxtMoneda1.Text
                            ' cotizacionproductoprecio
                            precioprd = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((preciovieja * precioprd) / pp2, canDecimales)
                            precionuevo = txtPrecio.Text
                            indice = 5
                        End If
                End Select

            Next i
            indice += 1
        Loop Until indice = 6
        ' Both outputs are set even when no pass matched, leaving 0 here.
        precioventalista = precionuevo

        TxtMoneda4.Text = precionuevo
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Rebuilds totalsaldo from zero by adding saldo × cotizacion1 over the SaldoFactura rows and
    ''' then the SaldoPagare rows for the customer in TextBox2.Tag. Each reader is closed before dr
    ''' is reused for the next query.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Accepts letters, accented vowels, digits, some symbols, Backspace, Enter, space and '*';
        ' any other key is set to 0 and swallowed at the end.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Abc As Object
        Abc = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0" & _
            "123456789" & vbBack & Chr(13) & " " & "*"
        If InStr(Abc, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If

        ' '*' passes the filter but is then consumed so it never reaches the box, and the branch
        ' lookup fills the number and its description from the key it leaves in
        ' Campo_clave_tablas.
        If Keyascii = 42 Then
            Keyascii = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Runs only while editing. It turns the typed NUMSUCURSAL into a CODSUCURSAL kept in Tag; 0
    ''' means not found. Label31 is cleared first, so a failed lookup leaves it blank and focus
    ''' returns to the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            Else
                Label31.Text = ""
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                If TextBox17.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()
                    Exit Sub
                End If
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks at every add node under configuration/Usuario in ElriVo.xml beside the running
    ''' assembly. A PresupuestoVentas value of "1" maximizes the form; any other value leaves it
    ''' normal. The two colour keys are read as colour names. Only entries already in the file have
    ''' any effect.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim exe_ruta As String = asm.Location
        Dim directorioActual As String
        directorioActual = exe_ruta
        directorioActual = System.IO.Path.GetDirectoryName(exe_ruta)

        Dim fi As New IO.FileInfo(directorioActual & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        'cargamos en doc el contenido del archivo.
        doc.Load(fi.FullName)
        'hacemos un recorrido por todos los nodos
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            Dim valor As String
            'Buscamos los nodos que son 'add'
            If node.Name = "add" Then
                'debemos buscar aquellos que tengan el atributo key='PresupuestoVentas'
                'y que me traiga el value
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    valor = node.Attributes.GetNamedItem("value").Value
                    If valor = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state as "1" or "0" and the Color1 and Color2 fields into the
    ''' existing entries read by Configuraciones, then saves the file. Keys that are missing are not
    ''' added.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim exe_ruta As String = asm.Location
        Dim directorioActual As String
        directorioActual = exe_ruta
        directorioActual = System.IO.Path.GetDirectoryName(exe_ruta)

        Dim fi As New IO.FileInfo(directorioActual & "\ElriVo.xml")

        Dim doc As New XmlDocument()
        'cargamos en doc el contenido del archivo.
        doc.Load(fi.FullName)
        'hacemos un recorrido por todos los nodos
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")

            'Buscamos los nodos que son 'add'
            If node.Name = "add" Then
                'debemos buscar aquellos que tengan el atributo key='PresupuestoVentas'
                'y que me traiga el value
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Rebuilds detPresupuestoVentas2 as a one-column list of the distinct keys that Extrae takes
    ''' from each detail Codigo, in order of first appearance. For example, codes whose keys are X,
    ''' Y, X give rows X, Y. With no detail rows, the method exits before the table is replaced, so
    ''' the previous list stays.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        Dim j As Integer

        con = 0
        ban = 0
        If Not (detPresupuestoVentas.Rows.Count > 0) Then Exit Sub
        detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")
        Dim codidet2 As New DataColumn("Codigo", GetType(System.String))
        detPresupuestoVentas2.Columns.Add(codidet2)
        For m = 1 To detPresupuestoVentas.Rows.Count
            ban = 0
            madre = Funcion.Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1).Item("Codigo"), 1, 6)

            ' A linear scan of the keys gathered so far; ban = 1 marks a duplicate so it is not
            ' added again.
            For j = 1 To detPresupuestoVentas2.Rows.Count
                madretabla = detPresupuestoVentas2.Rows(j - 1).Item("Codigo")
                If madretabla = madre Then
                    ban = 1
                    Exit For
                End If
            Next j
            If ban = 0 Then
                Dim centinel As Integer = detPresupuestoVentas2.Rows.Count + 1
                Dim fila As DataRow = detPresupuestoVentas2.NewRow()
                detPresupuestoVentas2.Rows.Add(fila)
                ' centinel − 1 is the index of the row just added, since it was computed from the
                ' count before the Add.
                detPresupuestoVentas2.Rows(centinel - 1).Item("Codigo") = madre
            End If
        Next m
    End Sub
    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Scrolling the grid moves focus out of it: to TxtMoneda3 while editing, otherwise to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Applies the percentage in TxtMoneda17 to every detail row, and only while the save button
    ''' shows one of its two save captions. Each row's net price is recomputed from
    ''' precioventabruto, so repeated edits do not compound, and totals are recalculated after each
    ''' row.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                If porcen > 0 And tipoPrecio = 1 Then
                    confirmardescuento()
                    ' Only an answer of "NO" or an empty one cancels; any other text accepted in
                    ' the dialog keeps the discount. After a cancel, the loop below still runs and
                    ' writes a 0 % discount to every row.
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                    End If
                End If
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Dim productoporstock As Boolean = True
                    For i As Integer = 0 To detPresupuestoVentas.Rows.Count - 1
                        Dim detcodigo_producto As Long
                        Dim detcodigo_stock As Long
                        detcodigo_producto = detPresupuestoVentas.Rows(i).Item("codproducto")
                        detcodigo_stock = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(detcodigo_producto), EmpCodigo)
                        Dim NumeroEstadoStock = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CStr(detcodigo_stock), EmpCodigo)
                        ' A positive discount meeting a product whose state number is OFE is
                        ' dropped to zero and reapplied from the first row; the entered
                        ' percentage is cleared below.
                        If NumeroEstadoStock = "OFE" Then
                            If porcen > 0 Then
                                productoporstock = False
                                porcen = 0
                                i = -1
                                Continue For
                            End If
                        End If

                        Dim Cantidad, PrecioventaBruto, DescuentouniVenta As Decimal
                        Dim DescuentoTotal As Decimal
                        Cantidad = detPresupuestoVentas.Rows(i).Item("cantidad")
                        PrecioventaBruto = detPresupuestoVentas.Rows(i).Item("precioventabruto")
                        ' Example: quantity 3, gross 100, 10 % gives a unit discount of 10, a line
                        ' discount of 30 and a net price of 90, with both discounts rounded to
                        ' canDecimales.
                        DescuentouniVenta = (PrecioventaBruto * porcen) / 100
                        DescuentouniVenta = Math.Round(DescuentouniVenta, canDecimales)
                        DescuentoTotal = ((Cantidad * PrecioventaBruto) * porcen) / 100
                        DescuentoTotal = Math.Round(DescuentoTotal, canDecimales)

                        detPresupuestoVentas.Rows(i).Item("PorDesc") = porcen
                        detPresupuestoVentas.Rows(i).Item("Descuento") = DescuentoTotal
                        detPresupuestoVentas.Rows(i).Item("precioventaneto") = detPresupuestoVentas.Rows(i).Item("precioventabruto") - DescuentouniVenta
                        ' Rows whose stored iva is 0 are skipped and keep 0. When TextBox11 is 1,
                        ' the net price is taken as including IVA and brought back down: 90 at 10
                        ' % becomes 90 / 1.1 = 81.82 with two decimals. The new iva, 3 × 81.82 ×
                        ' 10 / 100 = 24.546, is stored unrounded.
                        If detPresupuestoVentas.Rows(i).Item("iva") > 0 Then
                            If TextBox11.Text = 1 Then
                                Dim PrecioNeto, PorIva, PrecioSIVA As Decimal
                                PrecioNeto = detPresupuestoVentas.Rows(i).Item("precioventaneto")
                                PorIva = detPresupuestoVentas.Rows(i).Item("poriva")
                                PrecioSIVA = Math.Round(PrecioNeto / ((100 + PorIva) / 100), canDecimales)
                                detPresupuestoVentas.Rows(i).Item("precioventaneto") = PrecioSIVA
                            End If
                            Dim Iva2 As Decimal
                            Iva2 = (((Cantidad * detPresupuestoVentas.Rows(i).Item("precioventaneto")) * detPresupuestoVentas.Rows(i).Item("poriva")) / 100)
                            detPresupuestoVentas.Rows(i).Item("iva") = Iva2
                        End If
                        Call MakeTotales()
                    Next i
                    ' After an OFE restart, every row has been rewritten with 0 %, and the field
                    ' is left empty rather than 0.
                    If productoporstock = False Then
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
    ''' Shows a modal yes/no dialog and leaves its trimmed, upper-cased text in sino. sino is reset
    ''' first, so a dialog closed without input reads as "" and TxtMoneda17_Validated treats that as
    ''' a refusal.
    ''' </summary>
    Private Sub confirmardescuento()

        Dim frm As New frmMensajeSiNo()
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "Confirmación de Descuento "
        frm.Label35.Text = "ESTA SEGURO DE OTORGAR ESTE DESCUENTO"
        frm.Label1.Text = "A CLIENTE MAYORISTA ?"
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim().ToUpper()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Opens the existencias form modally with the product code passed in its Tag.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long) As Object
        Dim frm As New existencias()
        frm.Tag = codigo_producto
        frm.ShowDialog()
        frm.Dispose()
    End Function

    ''' <summary>
    ''' Clears the lookup key and opens the customer dialog prefilled with TextBox2. On OK, the
    ''' normal TextBox2 validation is rerun with a Nothing event argument to load the chosen
    ''' customer; on any other result, focus goes back to the customer box.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frm As New ClienteMostradorSET()
        Dim objFuncion As New Funcion.Funcion()
        Campo_clave_tablas = 0
        frm.TextBox2.Text = TextBox2.Text
        frm.TextBox4.Focus()
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        frm.Dispose()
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
    ''' Uses its own field, sinodesc, so this answer does not overwrite a pending sino from another
    ''' dialog.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()

        Dim frm As New frmMensajeImprimeDesc()
        sinodesc = ""
        frm.TextBox19.Focus()

        frm.ShowDialog()
        sinodesc = frm.TextBox19.Text.Trim().ToUpper()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern as confirmardescuento, with the answer left in sino for the caller.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim frm As New frmMensajeSiNo()
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frm.Label1.Text = "DESEA INCLUIRLOS DE TODOS MODOS? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim().ToUpper()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' The caller's text listing the products short of stock is appended to the warning line.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockPedidos(ByVal mercaderias As String)

        Dim frm As New frmMensajeSiNo()
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTOS PRODUCTOS NO TIENEN SUFICIENTE STOCK: " + mercaderias
        frm.Label1.Text = "DESEA INCLUIRLOS DE TODOS MODOS? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim().ToUpper()
        frm.Dispose()
    End Sub
    Private Sub confirmarImpresionDirecta()

        Dim frm As New frmMensajeSiNo()
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frm.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "

        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim().ToUpper()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Turns the typed description into a CODLISTA. Only when it differs from listaprecio does it
    ''' re-suggest the price for the product whose barcode is in TextBox9. SugerirPrecio must run
    ''' first, because the IVA step below starts from the precioventalista it sets.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", TextBox21.Text, EmpCodigo)
        If TextBox21.Tag <> listaprecio Then
            Dim codigo_lista As Long = TextBox21.Tag
            Dim codigo_producto As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Call SugerirPrecio(codigo_producto, codigo_lista)

            codmoneda = TextBox6.Tag
            Call CotizacionMonedaProducto()
            ' With TextBox11 = 1, the price is shown with IVA added, replacing what SugerirPrecio
            ' put in TxtMoneda4. The rate comes from TxtMoneda19 when Principal.CALCIVA is 0,
            ' otherwise from TxtMoneda22. For example, 100 at 10 % becomes 110 before Ajuste.
            If TextBox11.Text = 1 Then
                Dim precioventa, por_iva As Decimal
                Dim pventa As Decimal
                precioventa = precioventalista
                If Principal.CALCIVA = 0 Then
                    por_iva = TxtMoneda19.Text
                Else
                    por_iva = TxtMoneda22.Text
                End If
                pventa = precioventa + ((precioventa * por_iva) / 100)
                pventa = sentFuncion.Ajuste(pventa, canDecimales)
                TxtMoneda4.TextoSQL(pventa)
            End If
        End If

    End Sub
    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        ' '*' opens the price-list lookup and is consumed. A key of 0 means nothing was chosen, so
        ' the field and its Tag are cleared.
        If Keyascii = 42 Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty entry becomes 0. Val reads the leading number, and anything outside 0 to 100 keeps
    ''' focus here with a message.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(sender As Object, e As EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub


End Class
End Namespace
