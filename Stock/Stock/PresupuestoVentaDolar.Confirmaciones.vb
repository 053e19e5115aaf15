' Keeps the form's window state and two gradient colors in ElriVo.xml beside the assembly:
' Configuraciones reads them and the Closing handler writes them back. It also runs the discount,
' client and RUC/C.I. steps of a dollar sales quote. The discount handler rewrites the rows of
' detPresupuestoVentas, recomputing net price, VAT and totals, and stops on products in offer or
' on prices below cost. Yes/no prompts are modal dialogs whose trimmed, upper-cased answer lands
' in the shared fields sino or sinodesc, which callers read right after the call. The client code
' travels in TextBox2.Tag, and Option Compare Text makes the string = comparisons here
' case-insensitive, so keys, "SI" and "OFE" match in any case.
Option Compare Text

Imports Funcion.Cadenas
Imports Funcion.Funciones
Imports System.ComponentModel
Imports System.Drawing.SystemIcons
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Reflection

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs ElriVo.xml next to the executing assembly with a configuration/Usuario element; a
    ''' missing file, element or key attribute throws.
    ''' </summary>
    Public Sub Configuraciones()
        ' Resolves the folder of the running assembly rather than the working directory, so the
        ' XML file is found wherever the program is started from.
        Dim unArchivo As Assembly
        unArchivo = Assembly.GetExecutingAssembly()
        Dim RutaDLL As String = unArchivo.Location
        Dim Ruta As String
        Ruta = RutaDLL
        ' Overwrites the previous assignment; only the directory part of the assembly path is
        ' used.
        Ruta = Path.GetDirectoryName(RutaDLL)
        Dim fiDoc As New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        Dim docu As New XmlDocument
        docu.Load(fiDoc.FullName)
        Dim nod As XmlNode
        ' Walks the children of configuration/Usuario. Only add elements whose key is one of the
        ' three names below set a property, and other keys are ignored. A matching key without a
        ' value attribute throws.
        For Each nod In docu("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' Any value other than "1", "0" included, leaves the form in normal state.
                    If nod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If


                End If
                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    ' Color.FromName accepts any string; an unknown name yields a color with all
                    ' ARGB components zero instead of an error.
                    TopLeftColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    BottomRightColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' Writes the current state back to the same file. Only add entries that already exist are
    ''' updated, so a key missing from the file is never created. Color1 and Color2 are stored as
    ''' they stand and must be names Configuraciones can read back through Color.FromName.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing



        Dim unArchivo As Assembly
        unArchivo = Assembly.GetExecutingAssembly()


        Dim RutaDLL As String = unArchivo.Location
        Dim Ruta As String
        Ruta = RutaDLL
        Ruta = Path.GetDirectoryName(RutaDLL)

        Dim fiDoc As New System.IO.FileInfo(Ruta & "\ElriVo.xml")

        Dim docu As New XmlDocument
        docu.Load(fiDoc.FullName)
        Dim nod As XmlNode
        For Each nod In docu("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' Minimized also falls through to "0", so the next load opens the form in
                    ' normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If


                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' The whole document is saved over the same path, including the entries this form did not
        ' touch.
        docu.Save(fiDoc.FullName)

    End Sub


    ''' <summary>
    ''' Fills detPresupuestoVentas2 with one Codigo row per distinct key that Extrae(Codigo, 1, 6)
    ''' yields over detPresupuestoVentas, in first-seen order. For example, rows giving keys A, B, A
    ''' leave two rows, A and B. With an empty detail table the method returns without rebuilding
    ''' detPresupuestoVentas2, which keeps what it held before.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ' ban is the found flag of the inner search: 0 means the key is new, 1 means it is already
        ' listed.
        ban = 0
        If detPresupuestoVentas.Rows.Count > 0 Then
            ' A new table replaces the previous one on each rebuild, so keys from an earlier call
            ' never pile up.
            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")

            Dim Madre1 As New DataColumn("Codigo", GetType(System.String))

            detPresupuestoVentas2.Columns.Add(Madre1)

            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Extrae(detPresupuestoVentas.Rows(m - 1).Item("Codigo"), 1, 6)

                ' Linear search over the keys gathered so far, so the whole pass grows with the
                ' square of the row count.
                For cont As Integer = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(cont - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim Fila As DataRow
                    ' rowCount is the index the new row takes once added, so the Codigo assignment
                    ' below lands on that row.
                    Dim rowCount As Integer = detPresupuestoVentas2.Rows.Count + 1
                    Fila = detPresupuestoVentas2.NewRow()
                    detPresupuestoVentas2.Rows.Add(Fila)
                    detPresupuestoVentas2.Rows(rowCount - 1).Item("Codigo") = madre
                End If
            Next

        End If

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Takes focus off the grid whenever it scrolls: to TxtMoneda3 while the record can be saved,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll


        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Applies the percentage in TxtMoneda17 as a discount to the detail rows. It only runs while
    ''' cmdGrabar is enabled and reads &amp;Grabar or &amp;GrabarMod.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled Then

            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

                If TxtMoneda17.Text.Length = 0 Then

                    ' An empty box counts as a zero discount, so the CDec below does not fail on
                    ' empty text.
                    TxtMoneda17.Text = 0
                End If

                porcen = CDec(TxtMoneda17.Text)

                ' Values above 100 are refused and focus returns to the box; exactly 100 is
                ' accepted.
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If

                ' Only a positive discount with tipoPrecio 1 asks for confirmation. A blank answer
                ' or NO resets it to 0, and any other text, not only SI, lets it through.
                If porcen > 0 And tipoPrecio = 1 Then
                    confirmardescuento()


                    If sino = "NO" Or sino = "" Then

                        porcen = Nothing
                        TxtMoneda17.Text = 0

                        TxtMoneda17.Focus()
                        Exit Sub
                    End If

                End If

                If detPresupuestoVentas.Rows.Count > 0 Then

                    Dim row As Integer
                    Dim pordesc, desc, cant, precioventabruto, precioventaneto, IvaTotal As Decimal
                    Dim codproducto, codEstado As Long
                    Dim _losProductos As Boolean = True
                    ' With a positive discount, a single product whose state is OFE refuses the
                    ' discount for the whole quote before any row is touched. A zero discount
                    ' skips the scan, so every row is reset to its gross price.
                    If porcen > 0 Then
                        For row = 0 To detPresupuestoVentas.Rows.Count - 1
                            codproducto = detPresupuestoVentas.Rows(row)("codproducto")
                            ' Two lookups per row, both scoped by EmpCodigo: first the product's
                            ' CODESTADOPRODUCTO, then that state's NUMESTADOPRODUCTO.
                            codEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                            If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codEstado, EmpCodigo, True) = "OFE" Then
                                _losProductos = False
                                Exit For
                            End If
                        Next
                    End If
                    If _losProductos Then
                    For row = 0 To detPresupuestoVentas.Rows.Count - 1
                        codproducto = detPresupuestoVentas.Rows(row)("codproducto")
                        codEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                        ' The first product in state OFE stops the loop when a discount is set;
                        ' the scan above keeps any row from being rewritten in that case.
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codEstado, EmpCodigo, True) = "OFE" Then
                            If porcen > 0 Then
                                _losProductos = False
                                Exit For
                            End If
                        End If

                        cant = CDec(detPresupuestoVentas.Rows(row)("cantidad"))



                        precioventabruto = CDec(detPresupuestoVentas.Rows(row).Item("precioventabruto"))
                        ' The unit and line discounts use the same percentage: gross 200, quantity
                        ' 3 and porcen 10 give pordesc 20, desc 60 and net price 180. Each is
                        ' rounded to canDecimales on its own, so desc can differ from cant times
                        ' pordesc by rounding.
                        pordesc = ((precioventabruto * porcen) / 100)
                        pordesc = Math.Round(pordesc, canDecimales)
                        desc = (((cant * precioventabruto) * porcen) / 100)
                        desc = Math.Round(desc, canDecimales)


                        detPresupuestoVentas.Rows(row).Item("PorDesc") = porcen
                        detPresupuestoVentas.Rows(row).Item("Descuento") = desc

                        detPresupuestoVentas.Rows(row).Item("precioventaneto") = detPresupuestoVentas.Rows(row).Item("precioventabruto") - pordesc

                        ' The local net price is read here, before the VAT adjustment below, and
                        ' the cost check further on uses this value.
                        precioventaneto = CDec(detPresupuestoVentas.Rows(row)("precioventaneto"))
                        ' When TextBox11 holds 1, prices include VAT, so the VAT part is taken out
                        ' of the stored net price: 110 at 10% becomes 110 / 1.10 = 100. Line VAT
                        ' is then quantity × net × rate / 100, e.g. 3 × 100 × 10 / 100 = 30.
                        If detPresupuestoVentas.Rows(row).Item("poriva") > 0 Then
                            If TextBox11.Text = 1 Then
                                Dim pvn As Decimal
                                Dim iva2 As Decimal
                                Dim iv, p As Decimal
                                pvn = CDec(detPresupuestoVentas.Rows(row).Item("precioventaneto"))
                                iv = CDec(detPresupuestoVentas.Rows(row).Item("poriva"))
                                p = ((100 + iv) / 100)
                                iva2 = pvn / p
                                iva2 = Math.Round(iva2, canDecimales)

                                detPresupuestoVentas.Rows(row).Item("precioventaneto") = iva2

                            End If

                            IvaTotal = ((cant * detPresupuestoVentas.Rows(row).Item("precioventaneto")) * detPresupuestoVentas.Rows(row).Item("poriva")) / 100

                            detPresupuestoVentas.Rows(row).Item("iva") = IvaTotal

                        End If

                        ' The cost floor is average cost plus its VAT, passed through Ajuste with
                        ' canDecimales: cost 100 at 10% gives 110 before adjustment.
                        Dim porciva, costunitario, costextendido As Decimal
                        porciva = CDec(detPresupuestoVentas.Rows(row)("PorIva"))
                        costunitario = CDec(detPresupuestoVentas.Rows(row)("Costopromedio"))
                        costextendido = costunitario + ((costunitario * porciva) / 100)
                        costextendido = sentFuncion.Ajuste(costextendido, canDecimales)

                        ' Refusing here recomputes the totals and exits; this and earlier rows
                        ' keep their new values.
                        If precioventaneto < costextendido Then
                            mensajecosto()

                            If sino = "NO" Or sino = "" Then

                                TextBox10.Text = ""
                                TxtMoneda4.Text = ""

                                MakeTotales()
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        End If

                        ' Totals are recomputed after each row, so the footer always reflects the
                        ' rows processed so far.
                        MakeTotales()

                    Next
                    End If
                    ' Reached when a scan met an offer product under a positive discount. The box
                    ' is emptied rather than set to zero.
                    If _losProductos = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = Nothing
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    Else


                    End If

                Else

                    ' With no detail rows there is nothing to apply, and the entered percentage
                    ' stays in porcen.
                    Exit Sub

                End If


            Else
            End If
        Else

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Shows the yes/no dialog modally and leaves the typed answer, trimmed and upper-cased, in
    ''' sino. sino is cleared first, so closing the dialog without typing reads as an empty answer,
    ''' which the discount handler treats like NO.
    ''' </summary>
    Private Sub confirmardescuento()

        Dim frmsino As New frmMensajeSiNo
        sino = ""
        frmsino.TextBox19.Focus()
        frmsino.Text = "Confirmación de Descuento "
        frmsino.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        frmsino.Label1.Text = "DESEA CONTINUAR? "
        frmsino.ShowDialog()
        sino = frmsino.TextBox19.Text.Trim.ToUpper
        frmsino.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the existencias dialog with the product code in its Tag and blocks until it closes;
    ''' the function hands back Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim cantexist, Cantpedido, existst As Decimal
        Dim stk As New existencias
        stk.Tag = codigo_producto
        stk.ShowDialog()
        stk.Dispose()

    End Function
    ''' <summary>
    ''' With Van 0 the client form opens to create a client from the document number typed in
    ''' TextBox2. Any other value opens it to edit the client whose code is in TextBox2.Tag, with
    ''' its identity fields locked. After an OK result, a non-empty TextBox2 is validated again
    ''' through TextBox2_Validated so the quote picks up the client.
    ''' </summary>
    Public Sub CargarCliente(ByVal Van As Long)
        Dim frmCliente As New ClienteMostrador2
        Dim objFuncion As New Funcion.Funcion

        '0 - NUEVO
        '1 - MODIFICAR
        MdBuscador.Campo_clave_tablas = 0
        If Van = 0 Then
            Dim car As String
            Dim Len As Integer
            Dim i As Integer
            Dim Cca As String
            ' Characters that are refused: punctuation, letters including accented ones,
            ' backspace, carriage return and space. Anything outside the list passes, digits and
            ' the dash among them.
            car = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" + _
                   "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & _
                   "@*" + Chr(8) & Chr(13) & Chr(32)
            Len = TextBox2.Text.Trim.Length
            For i = 0 To Len - 1
                Cca = TextBox2.Text.Substring(i, 1)
                ' InStr returns a 1-based position or 0, so comparing with False treats any
                ' position as a hit. CompareMethod.Text makes letter case irrelevant.
                If InStr(car, Cca, CompareMethod.Text) <> False Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next

            frmCliente.TextBox2.Text = TextBox2.Text
            frmCliente.TextBox4.Focus()
            If frmCliente.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If
        Else
            frmCliente.TextBox1.Text = TextBox2.Text
            frmCliente.TextBox1.Tag = TextBox2.Tag
            frmCliente.TextBox2.Enabled = False

            frmCliente.TextBox4.Enabled = False
            frmCliente.TextBox17.Enabled = False
            frmCliente.TextBox18.Enabled = False
            frmCliente.TextBox7.Enabled = False
            frmCliente.cmdModificar.Visible = True
            frmCliente.TextBox6.Focus()
        End If

        ' ShowDialog blocks, so the result checked next is the one the user chose.
        frmCliente.ShowDialog()

        If frmCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            If TextBox2.Text <> "" Then
                TextBox2_Validated(Me, Nothing)
            End If
        Else
            TextBox2.Focus()
        End If

        ' The form is disposed only after its result has been read.
        frmCliente.Dispose()

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Same pattern as confirmardescuento, but with its own dialog and result field sinodesc, so
    ''' sino is left untouched.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()

        Dim frmsino As New frmMensajeImprimeDesc
        sinodesc = ""
        frmsino.TextBox19.Focus()
        frmsino.ShowDialog()
        sinodesc = frmsino.TextBox19.Text.Trim.ToUpper
        frmsino.Dispose()

    End Sub
    ''' <summary>
    ''' Stock warning prompt; its answer lands in sino under the same rules as confirmardescuento.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()

        Dim frmsino As New frmMensajeSiNo
        sino = ""
        frmsino.TextBox19.Focus()
        frmsino.Text = "ADVERTENCIA "
        frmsino.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frmsino.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        frmsino.ShowDialog()
        sino = frmsino.TextBox19.Text.Trim.ToUpper
        frmsino.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same dialog, captions and sino field as the stock warning above.
    ''' </summary>
    Private Sub confirmarImpresionDirecta()

        Dim frmsino As New frmMensajeSiNo
        sino = ""
        frmsino.TextBox19.Focus()
        frmsino.Text = "ADVERTENCIA "
        frmsino.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frmsino.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        frmsino.ShowDialog()
        sino = frmsino.TextBox19.Text.Trim.ToUpper
        frmsino.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the currency to code DL, putting its internal code in TextBox6.Tag and codmoneda and
    ''' its name in Label21. It then runs the decimal and rate routines in the order shown. An
    ''' exception in any of these clears the box, tag and label, while codmoneda keeps whatever was
    ''' assigned before the failure.
    ''' </summary>
    Private Sub MonedaPredeterminadaDolares()
        Try

            TextBox6.Text = "DL"

            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Asks first whether to change the RUC, and any answer but SI moves on to the same question
    ''' for the C.I., so one call updates at most one of the two. Either update goes through
    ''' ActualizaRucCI for the client in TextBox2.Tag, with flag 0 for RUC and 1 for C.I. Only after
    ''' a successful update are both values reloaded.
    ''' </summary>
    Private Function ActualizarRucClienteayer()
        Dim car As String
        Dim largo As Integer
        Dim i As Integer
        Dim Cca As String
        Dim numero As String
        car = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" + _
               "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & _
               "@*" + Chr(8) & Chr(13) & Chr(32)

        numero = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO")
        numero = numero.ToUpper.Trim
        If numero = "SI" Then
            ' The current ruc is offered as the default. Cancel returns an empty string, which
            ' ends the function.
            numero = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            numero = numero.Trim
            If numero <> "" Then

                ' Rules in order: at most 20 characters, at least one dash, then no listed
                ' character. The first rule that fails shows its message and stops.
                If numero.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    Exit Function
                End If

                If numero.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TextBox2.Focus()
                    Exit Function
                End If

                largo = numero.Trim.Length
                For i = 0 To largo - 1
                    Cca = numero.Substring(i, 1)
                    If InStr(car, Cca, CompareMethod.Text) <> False Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next


                Dim cadena, cadena3 As String
                ' The base is everything before the last dash and all that follows it is checked,
                ' e.g. "1234567-8" checks "8" against getDV("1234567"); with nothing after the
                ' dash the check digit is not verified.
                cadena = numero.Substring(0, numero.LastIndexOf("-"))
                If numero.LastIndexOf("-") + 1 < Len(numero.Trim) Then
                    cadena3 = numero.Substring(numero.LastIndexOf("-") + 1)
                    Dim dv As String = sentFuncion.getDV(cadena)
                    If dv <> cadena3 Then
                        Mensaje("El digito verificador ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If

                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), numero.Trim, "", 0, EmpCodigo) = True Then
                    Mensaje("Ruc actualizado")
                Else
                    Mensaje("El Ruc no fue actualizado")
                    TextBox2.Focus()
                    Exit Function
                End If
            Else
                Exit Function
            End If
        Else
            numero = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO")
            numero = numero.ToUpper.Trim
            If numero = "SI" Then
                Dim varCedula As String = ""
                varCedula = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If varCedula.Trim <> "" Then
                    ' A valid C.I. is 5 to 20 digits. The regex is anchored with \A and \z, so any
                    ' other character, a trailing newline included, fails.
                    If varCedula.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    If varCedula.Trim.Length < 5 Then
                        Mensaje("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    If Not System.Text.RegularExpressions.Regex.IsMatch(varCedula.Trim, "\A[0-9]+\z") Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", varCedula.Trim, 1, EmpCodigo) = True Then
                    Mensaje("CI actualizado")
                Else
                    Mensaje("CI no fue actualizado")
                    TextBox2.Focus()
                    Exit Function
                End If
            Else
                Exit Function
            End If
        End If
        ' Reading both values back from CLIENTES shows what was stored, not what was typed. A
        ' client left with neither is refused for invoicing.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
        Else

        End If
    End Function

End Class
End Namespace
