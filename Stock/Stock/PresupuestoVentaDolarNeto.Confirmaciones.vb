' Drives a form that loads records from the PRESUPUESTOVENTAS table, suggests prices, applies a
' percentage discount to the detail lines, handles branch code entry and saves window settings.
' The lookup methods pass their result through MdBuscador's Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas, which callers read right after the search
' returns; zero means nothing was chosen. The yes/no dialogs write their answer to the shared sino
' field, which callers test at once. The discount logic rewrites rows of detPresupuestoVentas and
' then calls MakeTotales. Configuraciones and the Closing handler read and write the same add
' key/value entries under configuration/Usuario in ElriVo.xml, next to the executing assembly.
' Option Compare Text makes string tests such as ofe = "OFE" and sino = "NO" case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Reflection

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    Public Sub BuscarPresupuestoXNumero()

        ' The search lists each record's number and its payment mode (0 shows CONTADO, 1 shows
        ' CREDITO), filtered to ESTADO other than 5, the current tipoPrecio and tipoventaneta = 1.
        MdBuscador.Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND tipoventaneta=1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A key of zero means the user picked nothing, so the form stays as it is.
        If MdBuscador.Campo_clave_tablas = 0 Then Exit Sub

        ' The chosen key is shown in TextBox1 and used to rebind the header fields before the
        ' detail lines are loaded.
        TextBox1.Text = MdBuscador.Campo_clave_tablas
        AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        CargarDatos = True
        CargarDetalle()

    End Sub
    ''' <summary>
    ''' Stores the table and column names in the CodigoBus, DescripcionBus, NumCodigoBus and
    ''' NombretablaBus fields, then shows BuscarCodigo modally. Campo_clave_tablas is reset to zero
    ''' first and changes only when the dialog returns OK, so a cancelled search leaves it at zero
    ''' for the caller to test.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscar As New BuscarCodigo
        Dim sentFuncion2 As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"

        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        buscar.Dispose()

    End Sub
   
    ''' <summary>
    ''' Searches the product's price rows in up to five passes, each less strict than the one
    ''' before. Pass 1 needs the client type, the currency in TextBox6.Tag and the priority in
    ''' TextBox14.Tag to match. Pass 2 drops the priority. Passes 3 and 4 match the currency in
    ''' TextBox15.Tag or TextBox16.Tag. Pass 5 needs only the client type. A match sets aux to 5, so
    ''' the increment after the For loop makes it 6 and the While loop ends. If no row matches,
    ''' oldprecio stays 0 and TxtMoneda4 shows 0.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim i As Integer
        Dim aux As Integer
        Dim oldprecio As Decimal
        Dim ds As DataSet
        ds = sentPresupuestoVenta.Producto_Precio(codigo, EmpCodigo)
        detPrecio = ds.Tables("Table")
        oldprecio = 0
        aux = 1
        Dim tipoMoneda As Long
        Dim precio As Decimal
        While aux <= 5
            For i = 0 To detPrecio.Rows.Count - 1
                tipoMoneda = detPrecio.Rows(i).Item("codmoneda")
                DecimalPrecio(tipoMoneda)
                CotizacionMonedaPrecio(tipoMoneda)
                ' txtPrecio is overwritten with each row's price even when the row does not match,
                ' and precio takes that value, so the conversions in passes 3 to 5 use the current
                ' row's price.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precio = txtPrecio.Text
                Select Case aux
                    Case 1
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            oldprecio = txtPrecio.Text
                            aux = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            oldprecio = txtPrecio.Text
                            aux = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Dim cot1 As Decimal
                            Dim cot2 As Decimal
                            cot1 = TxtMoneda1.Text
                            cot2 = TxtMoneda24.Text
                            ' Converts the price with the two rates: for example, precio 10,
                            ' TxtMoneda24 3 and TxtMoneda1 2 give 10 * 3 / 2 = 15, adjusted to
                            ' canDecimales.
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cot2 / cot1, canDecimales)
                            oldprecio = txtPrecio.Text
                            aux = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Dim cot1 As Decimal
                            Dim cot2 As Decimal
                            cot1 = TxtMoneda1.Text
                            cot2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cot2 / cot1, canDecimales)
                            oldprecio = txtPrecio.Text
                            aux = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so when several rows share the client type,
                        ' the last matching row sets the price.
                        If detPrecio.Rows(i).Item("codtipocliente") = tipocliente Then
                            Dim cot1 As Decimal
                            Dim cot2 As Decimal
                            cot1 = TxtMoneda1.Text
                            cot2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precio * cot2 / cot1, canDecimales)
                            oldprecio = txtPrecio.Text
                            aux = 5
                        End If
                End Select
            Next
            aux = aux + 1
        End While
        TxtMoneda4.Text = oldprecio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Builds totalsaldo from zero for the customer in TextBox2.Tag. It adds each open invoice
    ''' balance and then each pagare balance, each multiplied by its cotizacion1. Each reader is
    ''' closed before dr is given the next query.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()

    End Sub

    ''' <summary>
    ''' Lets through only the listed characters, plus Backspace, Enter, space and '*'. Enter moves
    ''' on to TextBox3. '*' opens the SUCURSAL search and, if a branch is chosen, fills the tag, the
    ''' text and Label31. Setting KeyAscii to 0 does not change e.KeyChar; it only marks the key to
    ''' be swallowed through e.Handled below.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strChars As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Return) & " *"

        If InStr(strChars, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label31.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up leaves the focus on this box; Down moves it to TextBox3.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' While editing is enabled, an empty box returns before traer_comprobante runs. An unknown
    ''' branch code, which gives a tag of 0, also returns early after the message. When cmdGrabar is
    ''' disabled, the handler goes straight to traer_comprobante.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If

            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)

            End If
        End If
        Call traer_comprobante()

        TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. PresupuestoVentas set to "1"
    ''' maximizes the form, and any other value restores normal size. The two color keys set the
    ''' gradient corner colors by name through Color.FromName.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim exePath As String = assembly.Location
        Dim binPath As String = exePath

        binPath = System.IO.Path.GetDirectoryName(exePath)

        Dim fiArchInicio As New IO.FileInfo(binPath & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(fiArchInicio.FullName)
        Dim sec As Xml.XmlNode
        For Each sec In xmlDoc("configuration")("Usuario")
            If sec.Name = "add" Then
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If sec.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(sec.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(sec.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes back the same three keys that Configuraciones reads: 1 or 0 for the maximized state,
    ''' plus Color1 and Color2. It then saves the file, so the next Configuraciones call picks up
    ''' these values.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim assembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim exePath As String = assembly.Location
        Dim binPath As String = exePath

        binPath = System.IO.Path.GetDirectoryName(exePath)

        Dim fiArchInicio As New IO.FileInfo(binPath & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(fiArchInicio.FullName)
        Dim sec As Xml.XmlNode
        For Each sec In xmlDoc("configuration")("Usuario")
            If sec.Name = "add" Then
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        sec.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        sec.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    sec.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If sec.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    sec.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        xmlDoc.Save(fiArchInicio.FullName)
    End Sub
    ''' <summary>
    ''' Rebuilds detPresupuestoVentas2 as a one-column table holding each distinct value that Extrae
    ''' returns for the detail codes with arguments 1 and 6. A code is added only if a linear scan
    ''' of the rows already added finds no equal value; for example, extracted values A, B, A give
    ''' the rows A and B. When the detail table is empty, detPresupuestoVentas2 is not rebuilt and
    ''' keeps its previous contents.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        '****para que no aparescan reiteradas veces**
        Dim conta As Integer
        Dim j As Integer
        con = 0
        ban = 0
        If detPresupuestoVentas.Rows.Count > 0 Then
            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")
            Dim dcCodigo As New DataColumn("Codigo", GetType(System.String))
            detPresupuestoVentas2.Columns.Add(dcCodigo)
            Dim dr2 As DataRow
            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                conta = detPresupuestoVentas2.Rows.Count()
                For j = 1 To conta
                    madretabla = detPresupuestoVentas2.Rows(j - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim fila As Integer
                    ' fila is computed before the row is added, so fila - 1 is the index of the
                    ' new row.
                    fila = detPresupuestoVentas2.Rows.Count() + 1
                    dr2 = detPresupuestoVentas2.NewRow()
                    detPresupuestoVentas2.Rows.Add(dr2)
                    detPresupuestoVentas2.Rows(fila - 1)("Codigo") = madre
                End If
            Next
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
    End Sub

    ''' <summary>
    ''' While editing, the focus goes to TxtMoneda3; otherwise it goes to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else : cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()

    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and its caption is &amp;Grabar or &amp;GrabarMod. An
    ''' empty box counts as 0, and a value over 100 is rejected. A positive discount with tipoPrecio
    ''' 1 asks for confirmation, and a zero discount asks as well. Any answer other than NO or blank
    ''' counts as yes.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    Me.TxtMoneda17.Focus()
                    Exit Sub
                End If
                If porcen > 0 And tipoPrecio = 1 Then
                    Call confirmardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If porcen = 0 Then
                    Call ingresardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Dim z As Integer
                    Dim des, precio As Decimal
                    Dim cantventa As Decimal
                    Dim precioventabruto As Decimal
                    Dim porIva As Decimal
                    Dim codproducto As Long
                    Dim Costopromedio As Decimal
                    Dim porcosto As Decimal

                    'DESCUENTOS EN PRODUCTOS OFERTADOS***********
                    Dim tieneofertas As Boolean
                    tieneofertas = True
                    Dim ofe As String
                    Dim codestadoproducto2 As Long

                    ' With a positive discount, a single product whose state number is OFE blocks
                    ' the discount for the whole quote, so the per-line loop below is skipped.
                    If porcen > 0 Then
                        For z = 0 To detPresupuestoVentas.Rows.Count - 1
                            codproducto = detPresupuestoVentas.Rows(z).Item("codproducto")
                            codestadoproducto2 = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                            ofe = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadoproducto2, EmpCodigo, True)
                            If ofe = "OFE" Then tieneofertas = False
                        Next
                    End If
                    If tieneofertas Then
                    For z = 0 To detPresupuestoVentas.Rows.Count - 1
                        codproducto = detPresupuestoVentas.Rows(z).Item("codproducto")
                        codestadoproducto2 = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                        ofe = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadoproducto2, EmpCodigo, True)
                        ' When porcen is 0, an OFE product is still processed here, and its
                        ' discount is set to zero like the other lines.
                        If ofe = "OFE" Then
                            If porcen > 0 Then
                                tieneofertas = False
                                Exit For
                            End If
                        End If
                        cantventa = detPresupuestoVentas.Rows(z).Item("cantidad")
                        precioventabruto = detPresupuestoVentas.Rows(z).Item("precioventabruto")
                        ' Worked case: precioventabruto 200, cantidad 3 and porcen 10 give a unit
                        ' discount of 20, a Descuento of 60 and a precioventaneto of 180.
                        precio = (precioventabruto * porcen) / 100
                        precio = Math.Round(precio, canDecimales)
                        des = (cantventa * precioventabruto * porcen) / 100
                        des = Math.Round(des, canDecimales)
                        detPresupuestoVentas.Rows(z).Item("PorDesc") = porcen
                        detPresupuestoVentas.Rows(z).Item("Descuento") = des
                        detPresupuestoVentas.Rows(z).Item("precioventaneto") = detPresupuestoVentas.Rows(z).Item("precioventabruto") - precio
                        ' Takes the discount off the list price and adjusts to 2 places; for
                        ' example, a list price of 220 at 10 percent gives 198, and gravadabruta
                        ' is 3 * 198 = 594.
                        precionetociva = sentFuncion.Ajuste(detPresupuestoVentas.Rows(z).Item("precioventalista") - ((detPresupuestoVentas.Rows(z).Item("precioventalista") * detPresupuestoVentas.Rows(z).Item("PorDesc")) / 100), 2)
                        detPresupuestoVentas.Rows(z).Item("gravadabruta") = sentFuncion.Ajuste((cantventa * precionetociva), canDecimales)
                        TxtMoneda6.Text = detPresupuestoVentas.Rows(z).Item("gravadabruta")
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda3.Text = precionetociva
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        ' The row stores the text the money boxes hold after TextoSQL, not the raw
                        ' decimals. The boxes are then cleared for the next line.
                        detPresupuestoVentas.Rows(z).Item("precioventanetoiva") = TxtMoneda3.Text
                        detPresupuestoVentas.Rows(z).Item("gravadabruta") = TxtMoneda6.Text
                        TxtMoneda6.Text = ""
                        TxtMoneda3.Text = ""

                        'me fijo si hay registro IVA
                        If detPresupuestoVentas.Rows(z).Item("poriva") > 0 Then
                            'PARA CALCULAR IVA
                            If TextBox11.Text = 1 Then
                                'si precio neto includo iva.....
                                Dim precioneto, porcentajeIva, precioneto2 As Decimal
                                precioneto = detPresupuestoVentas.Rows(z).Item("precioventaneto")
                                porcentajeIva = detPresupuestoVentas.Rows(z).Item("poriva")
                                ' When prices include IVA, the tax is taken out: 180 at 10 percent
                                ' becomes 180 / 1.10 = 163.64 at 2 decimals.
                                precioneto2 = Math.Round(precioneto / ((100 + porcentajeIva) / 100), canDecimales)
                                detPresupuestoVentas.Rows(z).Item("precioventaneto") = precioneto2
                            End If
                            Dim iva As Decimal
                            ' The IVA is not rounded here: 3 * 163.64 * 10 / 100 = 49.092.
                            iva = (cantventa * detPresupuestoVentas.Rows(z).Item("precioventaneto") * detPresupuestoVentas.Rows(z).Item("poriva")) / 100
                            detPresupuestoVentas.Rows(z).Item("iva") = iva
                        End If
                        'VALIDO PRECIO DE COSTO
                        porIva = detPresupuestoVentas.Rows(z).Item("PorIva")
                        Costopromedio = detPresupuestoVentas.Rows(z).Item("Costopromedio")

                        ' The cost floor is the average cost plus IVA; for example, 150 at 10
                        ' percent gives 165, so a discounted price of 198 passes. A line that is
                        ' declined returns from the handler. Earlier lines keep their discount and
                        ' later lines stay unchanged.
                        porcosto = Costopromedio + ((Costopromedio * porIva) / 100)
                        porcosto = sentFuncion.Ajuste(porcosto, canDecimales)
                        If precionetociva < porcosto Then
                            Call mensajecosto()
                            ' Declining recomputes the totals and leaves the loop at once.
                            If sino = "NO" Or sino = "" Then
                                Me.TextBox10.Text = ""
                                TxtMoneda4.Text = ""
                                Call MakeTotales()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Totals are recomputed after each line, so they are current if the loop
                        ' exits early.
                        Call MakeTotales()
                    Next
                    End If
                    ' Clears the discount and asks again; the detail rows were not changed in this
                    ' case.
                    If tieneofertas = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    Else
                    End If
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' The caller shows this dialog for any positive discount when tipoPrecio is 1. The answer is
    ''' read from TextBox19, trimmed and upper-cased into sino. sino is cleared first, so closing
    ''' the dialog without typing leaves it blank, which callers treat as no.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim f As New frmMensajeSiNo
        sino = ""
        f.TextBox19.Focus()
        f.Text = "Confirmación de Descuento "
        f.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        f.Label1.Text = "DESEA CONTINUAR? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Shown when the discount is zero, using the same sino rules as confirmardescuento.
    ''' </summary>
    Private Sub ingresardescuento()
        Dim f As New frmMensajeSiNo
        sino = ""
        f.TextBox19.Focus()
        f.Text = "Ingresar Descuento "
        f.Label35.Text = "NO HA INGRESADO DESCUENTO"
        f.Label1.Text = "DESEA CONTINUAR? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Shows the existencias dialog modally with the product code in its Tag and always returns
    ''' Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim f As New existencias
        f.Tag = codigo_producto
        f.ShowDialog()
        f.Dispose()
        Return Nothing
    End Function

    ''' <summary>
    ''' When Van is 0, the code in TextBox2 is rejected if it holds any listed letter or symbol, so
    ''' digits, hyphens and other unlisted characters pass, and the text is copied into the dialog.
    ''' When Van is not 0, the dialog opens with the current customer's text and tag, most fields
    ''' disabled and the modify button shown. In both cases an OK result with a non-empty TextBox2
    ''' validates the customer again through TextBox2_Validated; any other result returns the focus
    ''' to TextBox2.
    ''' </summary>
    Public Sub CargarCliente(ByVal Van As Long)
        Dim f As New ClienteMostrador2
        Dim buscar As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0

        If Van = 0 Then
            Dim texto As String
            Dim ListaValidar As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" & "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "@*" & Chr(Keys.Back) & Chr(Keys.Return) & " "
            Dim intLongitud As Integer = TextBox2.Text.Trim.Length
            Dim i As Integer
            For i = 0 To intLongitud - 1
                texto = TextBox2.Text.Substring(i, 1)
                If InStr(ListaValidar, texto, CompareMethod.Text) Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next
            f.TextBox2.Text = TextBox2.Text
            f.TextBox4.Focus()
            If f.DialogResult = DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If
        Else
            f.TextBox1.Text = Me.TextBox2.Text
            f.TextBox1.Tag = Me.TextBox2.Tag
            f.TextBox2.Enabled = False
            f.TextBox4.Enabled = False
            f.TextBox17.Enabled = False
            f.TextBox18.Enabled = False
            f.TextBox7.Enabled = False
            f.cmdModificar.Visible = True
            f.TextBox6.Focus()
        End If
        f.ShowDialog()
        If f.DialogResult = DialogResult.OK Then
            If TextBox2.Text <> "" Then
                TextBox2_Validated(Me, Nothing)
            End If
        Else
            TextBox2.Focus()
        End If
        f.Dispose()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub

End Class
End Namespace
