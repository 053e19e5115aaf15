' Supports a net-sale quotation form with lookups, a suggested price, a client balance total,
' keyboard handling, saved settings and yes/no confirmations. Lookup routines open a search dialog
' and return the choice through the shared MdBuscador fields, which callers read after the call
' returns; a key of 0 means nothing was picked. SugerirPrecio loads price rows into detPrecio and
' writes its result into TxtMoneda4. Configuraciones restores window state and gradient colors
' from ElriVo.xml beside the executing assembly, and the Closing handler writes them back to the
' same file. Option Compare Text makes string comparisons here, such as the XML element names and
' the sino answers, ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    Sub buscar_producto()

        Dim buscar As New BuscarCodigo
        Dim fun As New Funcion.Funcion
        Dim oParam As parametros

        ' The key is reset to "0" before the dialog opens, so a cancelled search leaves 0 for the
        ' caller to test.
        MdBuscador.Campo_clave_tablas = CStr(0)

        ' pasar parametros de busqueda 
        Principal.CodigoBus = "P.CODPRODUCTO"
        ' The display column joins the trimmed product and line descriptions with " - ".
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"

        ' Only an OK result copies CodBuscar into the shared key. Any other way of closing the
        ' dialog keeps "0".
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            oParam = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = oParam.CodBuscar

        End If
        ' The dialog is disposed only after ResultadoBusqueda has been read from it.
        buscar.Dispose()

    End Sub

    Sub BuscarPresupuestoXNumero()
        ' Lists quotes by number plus a payment label (0 shows CONTADO, 1 shows CREDITO), keyed by
        ' CODPRESUPUESTO and dated in SQL Server style 103 (dd/mm/yyyy). The filter drops ESTADO 5
        ' and keeps only the current tipoPrecio with tipoventaneta = 1.
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Presupuesto", "ESTADO <>  5 AND TIPOPRECIO = " & tipoPrecio & " AND tipoventaneta=1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")

        ' A nonzero key means a quote was chosen. Its data is bound to the form, and CargarDatos
        ' records that a quote is now loaded.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(MdBuscador.Campo_clave_tablas))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Generic lookup: the caller supplies the table or join, the display expression, the key
    ''' column and the number column. The result arrives in MdBuscador.Campo_clave_tablas, as it
    ''' does for buscar_producto.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim buscar As New BuscarCodigo
        Dim fun As New Funcion.Funcion


        MdBuscador.Campo_clave_tablas = CStr(0)

        ' pasar parametros de busqueda 
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        buscar.Text = nombre_tabla
        ' The dialog caption is the table name the caller passed in.
        buscar.ShowDialog()

        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oParam As parametros = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = oParam.CodBuscar
        End If

        buscar.Dispose()


    End Sub

    'Procedimiento para sugerir precio de ventas
    Sub SugerirPrecio(ByVal codigo As Long)

        ' Variables locales
        Dim dsProductoPrecio As DataSet

        Dim coloperacion As Integer

        ' Obtener los precios de venta 
        Dim i As Integer
        Dim codigomoneda As Long
        Dim preciosugerido As Decimal
        Dim precio1 As Decimal
        Dim cotizacion1 As Decimal
        Dim cotizacion24 As Decimal

        ' detPrecio is a form-level table, so the price rows stay available after this call.
        dsProductoPrecio = sentPresupuestoVenta.Producto_Precio(codigo, Principal.EmpCodigo)
        detPrecio = dsProductoPrecio.Tables("Table")

        preciosugerido = 0

        ' Five passes, each broader than the last. Pass 1 matches client type, currency
        ' (TextBox6.Tag) and priority (TextBox14.Tag). Pass 2 matches client type and currency.
        ' Passes 3 and 4 match client type with the currency in TextBox15.Tag or TextBox16.Tag and
        ' convert the price. Pass 5 takes any row for the client type and converts it. A match
        ' sets coloperacion to 5, so no later pass runs.
        For coloperacion = 1 To 5
            For i = 0 To detPrecio.Rows.Count - 1

                codigomoneda = detPrecio.Rows(i)("codmoneda")

                ' Runs for each row before its match test, with that row's own currency code.
                DecimalPrecio(codigomoneda)
                CotizacionMonedaPrecio(codigomoneda)

                ' txtPrecio is overwritten with every examined row's price, matching or not.
                ' precio1 keeps that raw price for the conversions below.
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                precio1 = CDec(txtPrecio.Text)

                Select Case coloperacion
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            preciosugerido = CDec(txtPrecio.Text)
                            ' Setting coloperacion to 5 and leaving the inner loop ends the outer
                            ' loop after this pass.
                            coloperacion = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            preciosugerido = CDec(txtPrecio.Text)
                            coloperacion = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            cotizacion1 = CDec(TxtMoneda1.Text)
                            cotizacion24 = CDec(TxtMoneda24.Text)
                            ' Converted price = precio1 × cotizacion24 / cotizacion1, rounded by
                            ' Ajuste to canDecimales. Example: 100 × 5 / 1 = 500. A zero in
                            ' TxtMoneda1 makes the Decimal division throw.
                            txtPrecio.Text = sentFuncion.Ajuste(((precio1 * cotizacion24) / cotizacion1), canDecimales)
                            preciosugerido = CDec(txtPrecio.Text)
                            coloperacion = 5
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then

                            cotizacion1 = CDec(TxtMoneda1.Text)
                            cotizacion24 = CDec(TxtMoneda24.Text)

                            txtPrecio.Text = sentFuncion.Ajuste(((precio1 * cotizacion24) / cotizacion1), canDecimales)
                            preciosugerido = CDec(txtPrecio.Text)
                            coloperacion = 5
                            Exit For
                        End If

                    Case 5
                        ' There is no Exit For here, so the inner loop goes on. Each later row for
                        ' the same client type overwrites preciosugerido, and the last one wins.
                        If detPrecio.Rows(i)("codtipocliente") = tipocliente Then

                            cotizacion1 = CDec(TxtMoneda1.Text)
                            cotizacion24 = CDec(TxtMoneda24.Text)

                            txtPrecio.Text = sentFuncion.Ajuste((precio1 * cotizacion24) / cotizacion1, canDecimales)
                            preciosugerido = CDec(txtPrecio.Text)

                            coloperacion = 5
                        End If

                End Select


            Next

        Next

        ' If no row matched in any pass, the suggested price stays 0.
        TxtMoneda4.Text = CStr(preciosugerido)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    Private Sub saldoclienteSoloFacturayPagare()
        ' Reset first so repeated calls do not add to an earlier total.
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(CLng(TextBox2.Tag), Principal.EmpCodigo)
        While dr.Read
            ' Each balance is converted by its own cotizacion1 before it is added. Example: a
            ' saldo of 200 at a rate of 3 adds 600.
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        ' The first reader is closed before dr is reused for the promissory-note query.
        dr.Close()

        dr = SentSaldoCliente.SaldoPagare(CLng(TextBox2.Tag), Principal.EmpCodigo)

        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Allowed characters are letters, accented vowels, digits, a few symbols, space, asterisk,
        ' backspace and Enter. Any other key is dropped.
        Dim strSoloNumeros As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&" & Chr(35) & "@0123456789" & Chr(8) & Chr(13) & " *"

        ' InStr returns 0 when the character is not in the list, and CompareMethod.Text ignores
        ' case.
        If InStr(CStr(strSoloNumeros), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Enter is not suppressed. It only moves focus to TextBox3.
            If KeyAscii = 13 Then TextBox3.Focus()

            ' An asterisk opens the branch lookup instead of being typed. A chosen branch fills
            ' the key (Tag), the number (Text) and the description (Label31).
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label31.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If

        ' Setting Handled stops a rejected key, or the asterisk, from reaching the text box.
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        ' Up keeps focus on TextBox17, and Down moves focus to TextBox3.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        ' The branch is checked only while saving is enabled, which is the editing mode.
        If Me.cmdGrabar.Enabled = True Then

            ' An empty box leaves without loading a document number or moving focus.
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If

            Label31.Text = ""
            ' Validar_Tabla gives the branch key for the typed number, and 0 when no branch has
            ' that number. The key is kept in Tag.
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)

            If TextBox17.Tag = 0 Then
                Mensaje("Codigo de sucursal no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            End If
        End If

        ' This runs when the branch was found, or when the form is not in editing mode.
        traer_comprobante()
        ' Focus moves on only after traer_comprobante has run.
        TextBox3.Focus()
    End Sub

    Public Sub Configuraciones()

        Dim ensamblado As Assembly
        Dim ruta As String
        Dim ruta2 As String
        Dim miDocumento As XmlDocument
        Dim hijo As XmlNode

        ' The settings file is read from the folder of the executing assembly. Load throws if
        ' ElriVo.xml is missing there.
        ensamblado = Assembly.GetExecutingAssembly
        ruta = ensamblado.Location
        ruta2 = ruta
        ruta2 = System.IO.Path.GetDirectoryName(ruta)
        Dim oArchivo As New IO.FileInfo(ruta2 & "\ElriVo.xml")

        miDocumento = New XmlDocument
        miDocumento.Load(oArchivo.FullName)
        For Each hijo In miDocumento.Item("configuration").Item("Usuario")
            ' Only "add" children of configuration/Usuario are read. Each one must have key and
            ' value attributes, or GetNamedItem returns Nothing and .Value throws.
            If hijo.Name = "add" Then


                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' A value of "1" maximizes the form. Any other value gives a normal window.
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' Both the singular and plural spellings of the key are accepted, and the value is
                ' read as a color name.
                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaColor1" Or hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    TopLeftColor.Color = Color.FromName(CType(hijo.Attributes.GetNamedItem("value").Value.ToString, String))
                End If

                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaColor2" Or hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    BottomRightColor.Color = Color.FromName(CType(hijo.Attributes.GetNamedItem("value").Value.ToString, String))
                End If

            End If
        Next

    End Sub

    Private Sub PresupuestoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As Assembly
        Dim ruta As String
        Dim ruta2 As String
        Dim miDocumento As XmlDocument
        Dim hijo As XmlNode

        ensamblado = Assembly.GetExecutingAssembly
        ruta = ensamblado.Location
        ruta2 = ruta
        ruta2 = System.IO.Path.GetDirectoryName(ruta)
        ' This is the same file that Configuraciones reads, so both must agree on the path.
        Dim oArchivo As New IO.FileInfo(ruta2 & "\ElriVo.xml")

        miDocumento = New XmlDocument
        miDocumento.Load(oArchivo.FullName)
        For Each hijo In miDocumento.Item("configuration").Item("Usuario")
            If hijo.Name = "add" Then


                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' The window state is saved as "1" when maximized and "0" otherwise, which
                        ' matches what Configuraciones reads.
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' Only the keys spelled PresupuestoVentasColor1 and PresupuestoVentasColor2
                ' receive Color1 and Color2.
                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If hijo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is saved back, so entries this form does not touch are kept.
        miDocumento.Save(oArchivo.FullName)

    End Sub

    ''' <summary>
    ''' con is cleared once per call; ban is cleared once per row.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        ' With no detail rows, detPresupuestoVentas2 is not rebuilt and keeps whatever it held
        ' before.
        If detPresupuestoVentas.Rows.Count > 0 Then
            ' Rebuilt from scratch on each call, with a single Codigo column that lists each
            ' extracted key once, in order of first appearance. Example: detail keys A, B, A give
            ' two rows, A and B.
            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")
            Dim ocodigomadre As DataColumn = New DataColumn("Codigo", GetType(System.String))
            detPresupuestoVentas2.Columns.Add(ocodigomadre)

            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                ' The key is what Extrae returns for arguments 1 and 6 of the row's Codigo.
                madre = Funcion.Cadenas.Extrae(CStr(detPresupuestoVentas.Rows(m - 1)("Codigo")), 1, 6)

                For j As Integer = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(j - 1)("Codigo")

                    ' madretabla and madre are compared under Option Compare Text, so keys that
                    ' differ only in case count as the same.
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If

                Next

                If ban = 0 Then
                    Dim nfila As Integer
                    ' nfila is the 1-based position of the new row, so nfila - 1 indexes the row
                    ' just added.
                    nfila = detPresupuestoVentas2.Rows.Count + 1
                    Dim row As DataRow = detPresupuestoVentas2.NewRow
                    detPresupuestoVentas2.Rows.Add(row)
                    detPresupuestoVentas2.Rows(nfila - 1)("Codigo") = madre

                End If

            Next

        End If

    End Sub


    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub


    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the grid moves focus to TxtMoneda3 while editing, and to cmdNuevo otherwise.
        If Me.cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click

        ' permitir la opcion de modificar del formulario
        Modificar()
    End Sub

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated

        If Me.cmdGrabar.Enabled Then
            ' Applies only when the save button's caption is "&Grabar" or "&GrabarMod.".
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

                If TxtMoneda17.Text.Length = 0 Then
                    ' An empty box is treated as a 0% discount.
                    TxtMoneda17.Text = 0
                End If

                porcen = TxtMoneda17.Text

                ' Anything above 100 is rejected and focus returns to the box.
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If

                ' Any positive discount with tipoPrecio 1 needs confirmation. An answer of "NO",
                ' or no answer, cancels the discount and sets it to 0.
                If porcen > 0 And tipoPrecio = 1 Then
                    confirmardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If

                ' A zero discount asks whether to go on without one, with the same cancel rule as
                ' above.
                If porcen = 0 Then
                    ingresardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If

                End If

                ' The discount is recalculated only when there are detail rows.
                If detPresupuestoVentas.Rows.Count > 0 Then
                    RecalculoDescuento()
                End If


            End If
        End If

    End Sub

    Private Sub confirmardescuento()
        Dim dlgSiNo As New frmMensajeSiNo
        ' sino is cleared first, so closing the dialog without typing leaves "", which callers
        ' treat as no.
        sino = ""
        dlgSiNo.TextBox19.Focus()
        dlgSiNo.Text = "Confirmación de Descuento "
        dlgSiNo.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        dlgSiNo.Label1.Text = "DESEA CONTINUAR? "
        dlgSiNo.ShowDialog()
        ' The typed answer is trimmed and uppercased before callers compare it with "NO".
        sino = dlgSiNo.TextBox19.Text.Trim.ToUpper

        dlgSiNo.Dispose()
    End Sub

    Private Sub ingresardescuento()
        Dim dlgSiNo As New frmMensajeSiNo
        sino = ""
        dlgSiNo.TextBox19.Focus()
        dlgSiNo.Text = "Ingresar Descuento "
        dlgSiNo.Label35.Text = "NO HA INGRESADO DESCUENTO"
        dlgSiNo.Label1.Text = "¿DESEA CONTINUAR? "
        dlgSiNo.ShowDialog()
        sino = dlgSiNo.TextBox19.Text.Trim.ToUpper

        dlgSiNo.Dispose()
    End Sub
    Public Function verexistencias(ByVal codigo_producto As Long)
        ' The product code reaches the existencias dialog through its Tag.
        Dim frmExistencias As New existencias


        frmExistencias.Tag = codigo_producto
        frmExistencias.ShowDialog()

        frmExistencias.Dispose()
    End Function
    Public Sub CargarCliente(ByVal Van As Long)

        Dim buscar As New ClienteMostrador2
        Dim fun As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = CStr(0)

        ' With Van = 0, any character of TextBox2 found in the blocked list (letters, symbols,
        ' space, backspace, Enter) stops the lookup with a message.
        If Van = 0 Then
            Dim letras As String
            Dim cadena As Integer
            Dim caracter As String
            letras = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & Chr(13) & " "
            cadena = TextBox2.Text.Trim.Length
            For j As Integer = 0 To cadena - 1
                caracter = TextBox2.Text.Substring(j, 1)
                If InStr(letras, caracter, CompareMethod.Text) Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next

            buscar.TextBox2.Text = TextBox2.Text
            buscar.TextBox18.Focus()

            If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If
        Else
            ' A nonzero Van opens the dialog on the current client's number and key, locks some
            ' fields, enables TextBox7 and shows cmdModificar.
            buscar.TextBox1.Text = TextBox2.Text
            buscar.TextBox1.Tag = TextBox2.Tag
            buscar.TextBox2.Enabled = False
            buscar.TextBox4.Enabled = False
            buscar.TextBox17.Enabled = False
            buscar.TextBox18.Enabled = False
            buscar.TextBox7.Enabled = True
            buscar.cmdModificar.Visible = True
            buscar.TextBox6.Focus()
        End If

        buscar.ShowDialog()

        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            ' After OK, TextBox2_Validated runs again to reload the client, but only if TextBox2
            ' is not empty.
            If Not TextBox2.Text = "" Then TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If

        buscar.Dispose()

    End Sub

    Private Sub confirmarImpresiondescuento()
        Dim dlgSiNo As New frmMensajeImprimeDesc
        ' The answer goes into sinodesc, separate from sino, so it does not replace a pending
        ' discount or stock answer.
        sinodesc = ""
        dlgSiNo.TextBox19.Focus()
        dlgSiNo.ShowDialog()
        sinodesc = dlgSiNo.TextBox19.Text.Trim.ToUpper

        dlgSiNo.Dispose()
    End Sub


    Private Sub confirmarVentaMercaderiaSinStock()
        Dim dlgSiNo As New frmMensajeSiNo
        sino = ""
        dlgSiNo.TextBox19.Focus()
        dlgSiNo.Text = "ADVERTENCIA "
        dlgSiNo.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        dlgSiNo.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        dlgSiNo.ShowDialog()
        ' The caller reads sino, which is "" when nothing was typed.
        sino = dlgSiNo.TextBox19.Text.Trim.ToUpper

        dlgSiNo.Dispose()
    End Sub

    Private Sub confirmarImpresionDirecta()
        ' Shows the same stock warning text as confirmarVentaMercaderiaSinStock and leaves the
        ' answer in sino.
        Dim dlgSiNo As New frmMensajeSiNo
        sino = ""
        dlgSiNo.TextBox19.Focus()
        dlgSiNo.Text = "ADVERTENCIA "
        dlgSiNo.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        dlgSiNo.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        dlgSiNo.ShowDialog()
        sino = dlgSiNo.TextBox19.Text.Trim.ToUpper

        dlgSiNo.Dispose()
    End Sub


End Class
End Namespace
