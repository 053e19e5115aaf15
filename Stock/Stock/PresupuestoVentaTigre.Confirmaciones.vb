' Restores and saves this form's window state and gradient colours in an XML file beside the
' executable, applies a percentage discount to every budget detail row with VAT and below-cost
' checks, and updates a client's RUC or identity card number. The yes/no prompts write the typed
' answer into the shared field sino (or sinodesc), and the callers read it right after the dialog
' closes. Configuraciones reads the settings file and the Closing handler writes it back, so both
' rely on the same keys. Option Compare Text makes every string comparison with = in this file
' case-insensitive, including the XML keys and the "NO" answers.
Option Compare Text
Imports SentVentas
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class PresupuestoVentaTigre

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the "add" elements under configuration/Usuario and applies them to the form. A value
    ''' of "1" for PresupuestoVentas maximizes the window and any other value gives Normal. Both the
    ''' singular and plural colour keys are accepted, and the value is passed to Color.FromName as a
    ''' colour name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim aApp As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()
        Dim sApp As String = aApp.Location
        Dim sObj As String = sApp


        sObj = System.IO.Path.GetDirectoryName(sApp)

        ' The path is built from the folder of the executing assembly plus a fixed file name, so
        ' the settings follow the installed binary and not the working directory.
        Dim f As New FileInfo(sObj & "\" & "ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        Dim nodo As XmlNode
        ' The file is read from the folder of the running assembly. Load throws if ElriVo.xml is
        ' missing or malformed.
        For Each nodo In doc("configuration")("Usuario")
            ' Non-element children such as comments are skipped by the name test. An "add" element
            ' without a key or value attribute makes .Value throw.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaColor1" Or nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentaColor2" Or nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the same settings on close. A maximized window stores "1", and Normal or Minimized
    ''' both store "0", so a minimized form reopens as Normal. Only the plural colour keys are
    ''' written, so a file that uses the singular keys is read on load but not updated here.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim aApp As System.Reflection.Assembly = _
                System.Reflection.Assembly.GetExecutingAssembly()
        Dim sApp As String = aApp.Location
        Dim sObj As String = sApp


        sObj = System.IO.Path.GetDirectoryName(sApp)

        Dim f As New FileInfo(sObj & "\" & "ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    ' Color1 and Color2 are written as they are and must hold a colour name that
                    ' Configuraciones can read back through Color.FromName.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If


                If nodo.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is saved over the same file, so entries this loop does not touch are
        ' kept.
        doc.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Rebuilds detPresupuestoVentas2 as a one-column list of the distinct keys that
    ''' Funcion.Cadenas.Extrae(Codigo, 1, 6) returns for the detail rows, in first-seen order. When
    ''' the detail is empty the table is not recreated and keeps its previous contents.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        Dim j As Int32
        con = 0
        ban = 0
        If detPresupuestoVentas.Rows.Count > 0 Then

            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")


            Dim Column As DataColumn

            Column = New DataColumn("Codigo", GetType(System.String))

            detPresupuestoVentas2.Columns.Add(Column)

            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1)("Codigo"), 1, 6)
                ' Linear search of the keys gathered so far. ban = 1 marks a duplicate so it is
                ' not added again, and keys that differ only in letter case count as equal.
                For j = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(j - 1)("Codigo")

                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If

                Next

                If ban = 0 Then

                    Dim posicion As Int32
                    ' posicion is the new count, so posicion - 1 is the index of the row just
                    ' added at the end.
                    posicion = detPresupuestoVentas2.Rows.Count + 1
                    Dim dRowVaciaDetalle2 As DataRow
                    dRowVaciaDetalle2 = detPresupuestoVentas2.NewRow
                    detPresupuestoVentas2.Rows.Add(dRowVaciaDetalle2)

                    detPresupuestoVentas2.Rows(posicion - 1).Item("Codigo") = madre

                End If

            Next

        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    

    ''' <summary>
    ''' Moves focus out of the grid when it scrolls: to TxtMoneda3 while saving is enabled,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            Me.TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub


    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and its caption is "&amp;Grabar" or "&amp;GrabarMod.",
    ''' which is also what stops the recursive calls below from looping once the discount is zero.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                ' An empty box is treated as zero. Non-numeric text makes CDec throw before the
                ' 100 % check.
                If Me.TxtMoneda17.Text.Length = 0 Then
                    Me.TxtMoneda17.Text = 0
                End If
                porcen = CDec(Me.TxtMoneda17.Text)
                If CDbl(Me.TxtMoneda17.Text) > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    Me.TxtMoneda17.Focus()
                    Exit Sub
                Else


                    ' The confirmation is asked only for a positive discount when tipoPrecio is 1.
                    ' Any answer other than NO or blank continues.
                    If porcen > 0 And tipoPrecio = 1 Then
                        confirmardescuento()
                        If sino = "NO" Or sino = "" Then
                            porcen = 0
                            Me.TxtMoneda17.Text = 0
                            Me.TxtMoneda17.Focus()
                            Exit Sub

                        Else

                        End If
                    End If

                End If

                If detPresupuestoVentas.Rows.Count > 0 Then

                    Dim i As Int32
                    Dim Todoexistencia As Boolean
                    Dim cod_estado As Long
                    Dim codproducto As Long

                    Dim DesPorDesc, Descuento As Decimal
                    Dim cantproducto As Decimal
                    Dim precioventabruto, iva As Decimal
                    Dim poriva, PrecioCostoConIva, PrecioCosto As Decimal
                    Dim PrecioVenta As Decimal


                    ' A positive discount on any product whose state number is "OFE" clears this
                    ' flag and stops the loop at that row. Rows processed before it keep the
                    ' discount until the reset at the end of the handler runs.
                    Todoexistencia = True
                    For i = 0 To detPresupuestoVentas.Rows.Count - 1

                        codproducto = detPresupuestoVentas.Rows(i)("codproducto")
                        cod_estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo, True)
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", cod_estado, Principal.EmpCodigo, True) = "OFE" Then
                            'no puede hacer descuento
                            If porcen > 0 Then
                                Todoexistencia = False
                                Exit For
                            End If
                        End If

                        cantproducto = CDec(detPresupuestoVentas.Rows(i)("cantidad"))
                        precioventabruto = CDec(detPresupuestoVentas.Rows(i)("precioventabruto"))
                        ' Worked example: precioventabruto 200, porcen 10, cantidad 3 gives a
                        ' per-unit discount of 20, a line Descuento of 60 and precioventaneto 180.
                        ' Both values are rounded to canDecimales.
                        DesPorDesc = (precioventabruto * porcen) / 100
                        DesPorDesc = Math.Round(DesPorDesc, canDecimales)
                        Descuento = cantproducto * precioventabruto * porcen / 100
                        Descuento = Math.Round(Descuento, canDecimales)

                        detPresupuestoVentas.Rows(i)("PorDesc") = porcen
                        detPresupuestoVentas.Rows(i)("Descuento") = Descuento

                        detPresupuestoVentas.Rows(i)("precioventaneto") = detPresupuestoVentas.Rows(i)("precioventabruto") - DesPorDesc

                        ' PrecioVenta holds the gross price less the per-unit discount, and this is
                        ' the value compared with cost below.
                        PrecioVenta = CDec(detPresupuestoVentas.Rows(i)("precioventabruto")) - DesPorDesc

                        ' VAT is computed only when the row has a rate. A row at 0 % keeps
                        ' whatever iva it already had.
                        If detPresupuestoVentas.Rows(i)("poriva") > 0 Then
                            ' When TextBox11 is 1 the prices include VAT, so the net price is
                            ' divided by (100 + rate) / 100. For example 110 at 10 % becomes 100,
                            ' and with 3 units iva = 3 * 100 * 10 / 100 = 30, which is not
                            ' rounded.
                            If CDbl(Me.TextBox11.Text) = 1 Then
                                'Sacarle el IVA incluido al Precio
                                Dim PrecioVentaBrutoAux, PorIvaAux, PrecioVentaNetoAux As Decimal
                                PrecioVentaBrutoAux = CDec(detPresupuestoVentas.Rows(i)("precioventaneto"))
                                PorIvaAux = CDec(detPresupuestoVentas.Rows(i)("poriva"))
                                PrecioVentaNetoAux = Math.Round(PrecioVentaBrutoAux / ((100 + PorIvaAux) / 100), canDecimales)
                                detPresupuestoVentas.Rows(i)("precioventaneto") = PrecioVentaNetoAux
                                'Fin Sacarle el IVA incluido al Precio
                            End If
                            iva = (cantproducto * detPresupuestoVentas.Rows(i)("precioventaneto") * detPresupuestoVentas.Rows(i)("poriva")) / 100
                            detPresupuestoVentas.Rows(i)("iva") = iva
                        End If

                        poriva = CDec(detPresupuestoVentas.Rows(i)("PorIva"))
                        PrecioCosto = CDec(detPresupuestoVentas.Rows(i)("Costopromedio"))
                        ' Costopromedio is scaled by TxtMoneda15 / TxtMoneda1, adjusted by
                        ' sentFuncion.Ajuste, and then raised by the row's VAT rate. For example,
                        ' cost 100 with both boxes at 1 and 10 % VAT gives 110. A zero in
                        ' TxtMoneda1 produces an infinite double that CDec cannot convert, so the
                        ' call throws.
                        PrecioCosto = sentFuncion.Ajuste(CDec(PrecioCosto * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), canDecimales)
                        PrecioCostoConIva = PrecioCosto + ((PrecioCosto * poriva) / 100)
                        PrecioCostoConIva = sentFuncion.Ajuste(PrecioCostoConIva, canDecimales)
                        ' Answering NO or leaving it blank sets the discount back to zero on every
                        ' row and leaves the handler.
                        If porcen > 0 And PrecioVenta < PrecioCostoConIva Then
                            mensajecosto()
                            If sino = "NO" Or sino = "" Then
                                Me.TextBox10.Text = ""
                                Me.TxtMoneda4.Text = ""
                                porcen = 0
                                Me.TxtMoneda17.Text = 0
                                ' Re-entering the handler with the box at zero rewrites every row
                                ' with no discount and recalculates totals before focus moves to
                                ' TextBox9.
                                TxtMoneda17_Validated(Me, Nothing)
                                Me.TextBox9.Focus()
                                Exit Sub

                            End If

                        End If
                        ' Totals are recalculated after each row, so the last call reflects all
                        ' rows. An early exit at an "OFE" row skips it for that row.
                        MakeTotales()
                    Next

                    ' Same reset as the cost path: the recursive call with "0" clears the discount
                    ' already applied to the earlier rows.
                    If Todoexistencia = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        Me.porcen = 0
                        Me.TxtMoneda17.Text = "0"
                        TxtMoneda17_Validated(Me, Nothing)
                        Me.TxtMoneda17.Focus()
                    Else

                    End If
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the modal yes/no form and stores its typed answer, trimmed and uppercased, in sino.
    ''' sino is cleared first, so closing the form without typing leaves it blank, which callers
    ''' treat as NO.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim form As frmMensajeSiNo
        form = New frmMensajeSiNo
        sino = ""
        form.TextBox19.Focus()
        form.Text = "Confirmación de Descuento "
        form.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        form.Label1.Text = "DESEA CONTINUAR? "
        form.ShowDialog()

        sino = form.TextBox19.Text.Trim.ToUpper
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the existencias dialog with the product code in its Tag and waits for it to close. No
    ''' value is assigned to the function result.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)


        Dim existencias2 As existencias
        existencias2 = New existencias
        existencias2.Tag = codigo_producto
        existencias2.ShowDialog()


        existencias2.Dispose()

    End Function

    ''' <summary>
    ''' Opens ClienteMostrador2 for a new client when Van is 0, otherwise for editing the client
    ''' whose code is in TextBox2.Tag. An OK result re-runs TextBox2_Validated to load the chosen
    ''' client.
    ''' </summary>
    Sub CargarCliente(ByVal Van As Long)
        Dim e As ClienteMostrador2
        e = New ClienteMostrador2
        Dim sentfunc As New Funcion.Funcion
        Campo_clave_tablas = 0
        If Van = 0 Then
            Dim ok As String
            Dim cont, i As Integer
            Dim caracter As String

            ' The string lists rejected characters: letters, accented letters, punctuation, space,
            ' backspace and carriage return. Digits and the hyphen are not in it, so they pass.
            ok = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" _
            & Microsoft.VisualBasic.ControlChars.Back & ControlChars.Cr & " "
            cont = CInt(TextBox2.Text.Trim.Length)

            For i = 0 To cont - 1
                caracter = TextBox2.Text.Substring(i, 1)
                If InStr(ok, caracter, CompareMethod.Text) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next

            e.TextBox2.Text = TextBox2.Text
            e.TextBox4.Focus()
            If e.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If
        Else
            ' Edit mode copies the current text and client code into the dialog, disables the
            ' identity fields and shows its modify button.
            e.TextBox1.Text = TextBox2.Text
            e.TextBox1.Tag = TextBox2.Tag
            e.TextBox2.Enabled = False
            e.TextBox4.Enabled = False
            e.TextBox17.Enabled = False
            e.TextBox18.Enabled = False
            e.TextBox7.Enabled = False

            e.cmdModificar.Visible = True
            e.TextBox6.Focus()

        End If

        e.ShowDialog()
        If e.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Validation is skipped when TextBox2 is empty, even if the dialog returned OK.
            If TextBox2.Text <> "" Then
                TextBox2_Validated(Me, Nothing)
            End If
        Else
            TextBox2.Focus()
        End If
        e.Dispose()
    End Sub

    ''' <summary>
    ''' Same pattern as confirmardescuento, but the answer goes to sinodesc, so it does not
    ''' overwrite a pending sino answer.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim form As frmMensajeImprimeDesc
        form = New frmMensajeImprimeDesc
        sinodesc = ""
        form.TextBox19.Focus()
        form.ShowDialog()

        sinodesc = form.TextBox19.Text.Trim.ToUpper
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Asks whether to budget a product without enough stock. The answer is left in sino for the
    ''' caller.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim form As frmMensajeSiNo
        form = New frmMensajeSiNo
        sino = ""
        form.TextBox19.Focus()
        form.Text = "ADVERTENCIA "
        form.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        form.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        form.ShowDialog()

        sino = form.TextBox19.Text.Trim.ToUpper
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the same stock warning text as confirmarVentaMercaderiaSinStock and also writes sino.
    ''' </summary>
    Private Sub confirmarImpresionDirecta()
        Dim form As frmMensajeSiNo
        form = New frmMensajeSiNo
        sino = ""
        form.TextBox19.Focus()
        form.Text = "ADVERTENCIA "
        form.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        form.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        form.ShowDialog()

        sino = form.TextBox19.Text.Trim.ToUpper
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Asks first whether to change the RUC. Any answer other than SI, including Cancel, which
    ''' returns an empty string, moves on to the identity card prompt instead. After a successful
    ''' update it reloads ruc, cedula and direccion1 from CLIENTES for the client code in
    ''' TextBox2.Tag.
    ''' </summary>
    Private Function ActualizarRucClienteayer()

        Dim ok As String
        Dim opcion As String
        Dim rucs, cis As String
        Dim cont, i As Integer
        Dim caracter As String
        ok = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" _
        & Microsoft.VisualBasic.ControlChars.Back & ControlChars.Cr & " "

        opcion = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO")
        opcion = opcion.ToUpper.Trim
        If opcion = "SI" Then
            ' The current ruc is offered as the default text. An empty answer leaves without
            ' updating or reloading.
            rucs = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            rucs = rucs.Trim
            If rucs <> "" Then
                ' A RUC must be at most 20 characters, contain a hyphen and, by the loop below,
                ' hold only characters outside the rejected list.
                If rucs.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    Exit Function
                ElseIf rucs.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TextBox2.Focus()
                    Exit Function
                End If
                cont = CInt(rucs.Trim.Length)
                For i = 0 To cont - 1
                    caracter = rucs.Substring(i, 1)
                    If InStr(ok, caracter, CompareMethod.Text) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next
                Dim parte1, digito, digitoverificador As String
                ' The base is everything before the last hyphen. For "80012345-6" the base is
                ' "80012345" and "6" is compared with sentFuncion.getDV of the base.
                parte1 = rucs.Substring(0, rucs.LastIndexOf("-"))
                ' The check digit is compared only when something follows the hyphen, and everything
                ' after the hyphen is used. "1234567-" passes with no check.
                If rucs.LastIndexOf("-") + 1 < Len(rucs.Trim) Then
                    digito = rucs.Substring(rucs.LastIndexOf("-") + 1)
                    digitoverificador = sentFuncion.getDV(parte1)
                    If digitoverificador <> digito Then
                        Mensaje("El digito verificador ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
                ' The RUC path sends an empty identity card and 0 as the fourth argument, while
                ' the identity card path sends an empty RUC and 1. A False result leaves before
                ' the reload.
                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), rucs.Trim, "", 0, Principal.EmpCodigo) = True Then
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
            opcion = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO")
            opcion = opcion.ToUpper.Trim
            If opcion = "SI" Then
                cis = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' A blank identity card skips validation and is still sent to ActualizaRucCI as an
                ' empty value. The length checks use the untrimmed input, but the stored value is
                ' trimmed.
                If cis.Trim <> "" Then
                    If cis.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    ElseIf cis.Length < 5 Then
                        Mensaje("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        Exit Function
                    ElseIf IsNumeric(cis) = False Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
                If SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", cis.Trim, 1, Principal.EmpCodigo) = True Then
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
        ' Reads the stored values back instead of trusting the input, so the final check sees what
        ' the database now holds.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        direccion1 = sentFuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        ' A client with neither a RUC nor an identity card is reported as not billable, and focus
        ' returns to TextBox2.
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
            Exit Function
        Else
        End If
    End Function
End Class
End Namespace
