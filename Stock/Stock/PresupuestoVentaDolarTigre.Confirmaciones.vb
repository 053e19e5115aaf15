' Handles the closing, discount and confirmation side of the dollar sales-quote form. On close it
' writes the window state and two colour settings back into ElriVo.xml. When the discount box is
' validated it checks the rate, may ask for confirmation, blocks discounts if any line's product
' state is OFE, and recomputes each detail line's discount, net price and IVA before calling
' MakeTotales. Small modal dialogs leave the user's typed answer, trimmed and upper-cased, in sino
' or sinodesc, and callers read that field right after ShowDialog returns. Other routines open the
' client and stock forms, preset the dollar currency and update a client's RUC or C.I. after
' validating it.
Option Compare Text
Option Explicit On
Option Strict Off

Imports vbWindowsUI.Dialogos
Imports WinPopup
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml
Imports System.Data.Odbc
Imports System.Windows.Forms

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working fields for RecargarCantidadMadre: madre holds the extracted code of the current
    ''' detail row, madretabla the code being compared from detPresupuestoVentas2, m the outer loop
    ''' counter and ban a 0/1 found flag that is reset for each row.
    ''' </summary>
    Private madre As String
    Private madretabla As String
    ''' <summary>
    ''' Rebuilt from scratch on each RecargarCantidadMadre call that finds detail rows; it holds one
    ''' Codigo row per distinct extracted code, in first-seen order.
    ''' </summary>
    Private detPresupuestoVentas2 As DataTable
    Private m As Integer
    Private ban As Integer
    ''' <summary>
    ''' Answer typed in the discount-print dialog, set by confirmarImpresiondescuento.
    ''' </summary>
    Private sinodesc As String

    ''' <summary>
    ''' Saves the layout on close: it locates ElriVo.xml beside the running assembly, walks the add
    ''' nodes under configuration/Usuario and rewrites only those whose key matches; the file is
    ''' saved even if no key matched.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim drivefrom As String = objAsm.Location
        Dim DirInfo As String = drivefrom
        DirInfo = Path.GetDirectoryName(drivefrom)
        Dim FI As New FileInfo(DirInfo & "\ElriVo.xml")
        Dim operadoresAuxiliares As Xml.XmlDocument = New Xml.XmlDocument
        operadoresAuxiliares.Load(FI.FullName)
        For Each Node As XmlNode In operadoresAuxiliares("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    ' PresupuestoVentas stores 1 for maximized and 0 for normal or minimized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 are stored as the attribute values under the two dollar-form
                ' colour keys.
                If Node.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = "PresupuestoVentaDolarColor2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        operadoresAuxiliares.Save(FI.FullName)
    End Sub


    ''' <summary>
    ''' Collects the distinct codes that Funcion.Cadenas.Extrae returns from each detail row's
    ''' Codigo into detPresupuestoVentas2. Example: rows whose extracted codes are A, B, A give a
    ''' table with two rows, A and B. With no detail rows the previous detPresupuestoVentas2 is left
    ''' as it was.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detPresupuestoVentas.Rows.Count > 0 Then
            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")
            Dim columna1 As New DataColumn("Codigo", GetType(String))
            detPresupuestoVentas2.Columns.Add(columna1)
            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' Linear scan over the codes already collected; ban becomes 1 on the first match,
                ' and under Option Compare Text the match ignores case.
                For i As Integer = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(i - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim filaDetalle As DataRow
                    Dim numeroFilaDetalle As Integer
                    ' The new row is added empty first and its Codigo is then set through its
                    ' index, which equals the row count before the add.
                    numeroFilaDetalle = detPresupuestoVentas2.Rows.Count + 1
                    filaDetalle = detPresupuestoVentas2.NewRow
                    detPresupuestoVentas2.Rows.Add(filaDetalle)
                    detPresupuestoVentas2.Rows(numeroFilaDetalle - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
    End Sub

    ''' <summary>
    ''' Whenever the grid scrolls, focus leaves it: to TxtMoneda3 while cmdGrabar is enabled,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Applies one discount percentage to every detail line, but only while cmdGrabar is enabled
    ''' and its caption is one of the two save captions.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                ' Blank input is treated as 0, and a rate of 0 still runs the line loop, which
                ' sets PorDesc and Descuento to 0 and resets each net price to the gross price.
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = CDec(TxtMoneda17.Text)
                ' With Option Strict Off the text is converted and compared with 100 numerically.
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If
                ' A positive rate needs confirmation only when tipoPrecio is 1; a blank or NO
                ' answer resets the field to 0 and returns without touching the lines.
                If porcen > 0 And tipoPrecio = 1 Then
                    confirmardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Dim dcantidad As Decimal
                    Dim dprecioventabruto As Decimal
                    Dim ddesc As Decimal
                    Dim div As Decimal
                    Dim iva As Decimal
                    Dim codpro As Long
                    Dim er As Long
                    Dim ret As Boolean
                    ret = True
                    ' Pre-check: if any line's product state, looked up through PRODUCTOS and then
                    ' ESTADOPRODUCTO, is OFE, no line is discounted.
                    If porcen > 0 Then
                        For i As Integer = 0 To detPresupuestoVentas.Rows.Count - 1
                            codpro = detPresupuestoVentas.Rows(i).Item("codproducto")
                            er = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codpro, Principal.EmpCodigo, True)
                            If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", er, Principal.EmpCodigo, True) = "OFE" Then
                                ret = False
                                Exit For
                            End If
                        Next
                    End If
                    If ret Then
                    For i As Integer = 0 To detPresupuestoVentas.Rows.Count - 1
                        codpro = detPresupuestoVentas.Rows(i).Item("codproducto")
                        er = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codpro, Principal.EmpCodigo, True)
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", er, Principal.EmpCodigo, True) = "OFE" Then
                            If porcen > 0 Then
                                ret = False
                                Exit For
                            End If
                        End If
                        ' Worked example: cantidad 3, precioventabruto 200 and porcen 10 give div
                        ' 20, Descuento 60 and precioventaneto 180.
                        dcantidad = detPresupuestoVentas.Rows(i).Item("cantidad")
                        dprecioventabruto = detPresupuestoVentas.Rows(i).Item("precioventabruto")
                        div = (dprecioventabruto * porcen / 100)
                        div = Round(div, canDecimales)
                        ddesc = (dcantidad * dprecioventabruto * porcen / 100)
                        ddesc = Round(ddesc, canDecimales)
                        detPresupuestoVentas.Rows(i).Item("PorDesc") = porcen
                        detPresupuestoVentas.Rows(i).Item("Descuento") = ddesc
                        detPresupuestoVentas.Rows(i).Item("precioventaneto") = detPresupuestoVentas.Rows(i).Item("precioventabruto") - div
                        If detPresupuestoVentas.Rows(i).Item("poriva") > 0 Then
                            ' When TextBox11 is 1 the net price is treated as IVA-inclusive and
                            ' reduced to its base: 180 with poriva 10 and 2 decimals becomes 180 /
                            ' 1.10 = 163.64.
                            If TextBox11.Text = 1 Then
                                Dim nc As Decimal = detPresupuestoVentas.Rows(i).Item("precioventaneto")
                                Dim piva As Decimal = detPresupuestoVentas.Rows(i).Item("poriva")
                                Dim priceneto As Decimal = Round((nc / ((100 + piva) / 100)), canDecimales)
                                detPresupuestoVentas.Rows(i).Item("precioventaneto") = priceneto
                            End If
                            ' IVA is quantity times the stored net price times the rate, without
                            ' rounding: 3 × 163.64 × 10 / 100 = 49.092. Lines with poriva 0 keep
                            ' their previous iva value.
                            iva = CDec(dcantidad * detPresupuestoVentas.Rows(i).Item("precioventaneto") * detPresupuestoVentas.Rows(i).Item("poriva") / 100)
                            detPresupuestoVentas.Rows(i).Item("iva") = iva
                        End If
                        ' Totals are recomputed after every line, so the last call reflects all
                        ' the updated rows.
                        MakeTotales()
                    Next
                    End If
                    ' ret is false only when a positive rate met an OFE product; the line loop was
                    ' skipped in that case, so the lines stay unchanged and the field is cleared.
                    If Not ret Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Modal yes/no prompt; sino is cleared first so no earlier answer carries over, then receives
    ''' the typed answer trimmed and upper-cased.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim pmensaje As frmMensajeSiNo = New frmMensajeSiNo
        sino = ""
        pmensaje.TextBox19.Focus()
        pmensaje.Text = "Confirmación de Descuento "
        pmensaje.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        pmensaje.Label1.Text = "DESEA CONTINUAR? "
        pmensaje.ShowDialog()
        sino = pmensaje.TextBox19.Text.Trim.ToUpper
        pmensaje.Dispose()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub

    ''' <summary>
    ''' Shows the existencias form modally for the given product code, passed through Tag; the
    ''' function returns no value.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim pexistencias As New existencias
        pexistencias.Tag = codigo_producto
        pexistencias.ShowDialog()
        pexistencias.Dispose()
    End Function


    ''' <summary>
    ''' Van 0 checks the characters in TextBox2 and prefills the client form's TextBox2 with it; any
    ''' other Van opens the form on the current client (TextBox1 text and Tag) with several fields
    ''' disabled and cmdModificar shown.
    ''' </summary>
    Public Sub CargarCliente(ByVal Van As Long)
        Dim pcliente As New ClienteMostrador2
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        If Van = 0 Then
            Dim cadena As String
            ' Characters rejected in the client input: punctuation, letters including accented
            ' ones, backspace, carriage return and space; digits and the hyphen are not in the
            ' list.
            cadena = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & vbCr & Chr(32)
            Dim i, l As Integer
            Dim car As String
            l = TextBox2.Text.Trim.Length
            For i = 0 To l - 1
                car = TextBox2.Text.Substring(i, 1)
                If InStr(cadena, car, CompareMethod.Text) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next
            pcliente.TextBox2.Text = TextBox2.Text
            pcliente.TextBox4.Focus()
            If pcliente.DialogResult = System.Windows.Forms.DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If
        Else
            pcliente.TextBox1.Text = TextBox2.Text
            pcliente.TextBox1.Tag = TextBox2.Tag
            pcliente.TextBox2.Enabled = False
            pcliente.TextBox4.Enabled = False
            pcliente.TextBox17.Enabled = False
            pcliente.TextBox18.Enabled = False
            pcliente.TextBox7.Enabled = False
            pcliente.cmdModificar.Visible = True
            pcliente.TextBox6.Focus()
        End If
        pcliente.ShowDialog()
        ' After the dialog closes with OK, a non-empty TextBox2 is validated again to load the
        ' client; otherwise focus returns to TextBox2.
        If pcliente.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If TextBox2.Text <> "" Then
                TextBox2_Validated(Me, Nothing)
            End If
        Else
            TextBox2.Focus()
        End If
        pcliente.Dispose()
    End Sub


    ''' <summary>
    ''' Same answer pattern as the yes/no prompts, but it uses frmMensajeImprimeDesc with its own
    ''' captions and stores the answer in sinodesc.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim pmensaje As frmMensajeImprimeDesc = New frmMensajeImprimeDesc
        sinodesc = ""
        pmensaje.TextBox19.Focus()
        pmensaje.ShowDialog()
        sinodesc = pmensaje.TextBox19.Text.Trim.ToUpper
        pmensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Asks whether to quote a product without enough stock; the caller reads the answer from sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim pmensaje As frmMensajeSiNo = New frmMensajeSiNo
        sino = ""
        pmensaje.TextBox19.Focus()
        pmensaje.Text = "ADVERTENCIA "
        pmensaje.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        pmensaje.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        pmensaje.ShowDialog()
        sino = pmensaje.TextBox19.Text.Trim.ToUpper
        pmensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the same captions as confirmarVentaMercaderiaSinStock and leaves the answer in sino.
    ''' </summary>
    Private Sub confirmarImpresionDirecta()
        Dim pmensaje As frmMensajeSiNo = New frmMensajeSiNo
        sino = ""
        pmensaje.TextBox19.Focus()
        pmensaje.Text = "ADVERTENCIA "
        pmensaje.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        pmensaje.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        pmensaje.ShowDialog()
        sino = pmensaje.TextBox19.Text.Trim.ToUpper
        pmensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Presets the currency to DL, resolving its code and description from MONEDA; on any exception
    ''' the currency fields are cleared, but codmoneda is not reset there.
    ''' </summary>
    Private Sub MonedaPredeterminadaDolares()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo, True)
            codmoneda = CLng(TextBox6.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Asks through InputBox whether to change the client's RUC and, if not, whether to change the
    ''' C.I.; a cancelled InputBox returns an empty string, which counts as no. The function returns
    ''' no value.
    ''' </summary>
    Private Function ActualizarRucClienteayer()
        Dim caracteres As String
        caracteres = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Chr(8) & vbCr & Chr(32)
        Dim entrada As String = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO")
        entrada = entrada.ToUpper.Trim
        If entrada = "SI" Then
            Dim entrada1 As String
            entrada1 = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            entrada1 = entrada1.Trim
            If entrada1 <> "" Then
                ' RUC rules: at most 20 characters, at least one hyphen, and only digits and
                ' hyphens.
                If entrada1.Length > 20 Then Mensaje("La cantidad de digitos ingresados supera al limite") : TextBox2.Focus() : Exit Function
                If entrada1.LastIndexOf("-") < 0 Then Mensaje("El formato ingresado es incorrecto") : TextBox2.Focus() : Exit Function
                Dim i, l As Integer
                l = entrada1.Trim.Length
                For i = 0 To l - 1
                    Dim car As String
                    car = entrada1.Substring(i, 1)
                    If InStr(caracteres, car, CompareMethod.Text) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next
                Dim rucModificado As String
                ' Check digit: the part before the last hyphen goes to getDV and must equal the
                ' first character after it. Example: 1234567-8 compares getDV of 1234567 with 8.
                ' If nothing follows the hyphen the check is skipped.
                rucModificado = entrada1.Substring(0, entrada1.LastIndexOf("-"))
                If (entrada1.LastIndexOf("-") + 1) < Len(entrada1.Trim) Then
                    Dim digito, dv As String
                    digito = entrada1.Substring(entrada1.LastIndexOf("-") + 1, 1)
                    dv = sentFuncion.getDV(rucModificado)
                    If dv <> digito Then
                        Mensaje("El digito verificador ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
                ' Flag 0 updates the RUC with an empty C.I.; the C.I. branch below passes flag 1
                ' with an empty RUC.
                If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), Trim(entrada1), "", 0, Principal.EmpCodigo) = True Then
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
            entrada = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO")
            entrada = entrada.ToUpper.Trim
            If entrada = "SI" Then
                Dim entrada1 As String
                entrada1 = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                ' C.I. rules: 5 to 20 characters and numeric; a blank entry skips these checks and
                ' is still sent to ActualizaRucCI.
                If entrada1.Trim <> "" Then
                    If entrada1.Length > 20 Then Mensaje("La cantidad de digitos ingresados supera al limite") : TextBox2.Focus() : Exit Function
                    If entrada1.Length < 5 Then Mensaje("La cantidad de digitos ingresados es inferior al limite") : TextBox2.Focus() : Exit Function
                    If Not IsNumeric(entrada1) Then Mensaje("Nº de C.I. no válido, solo debe ingresar números") : TextBox2.Focus() : Exit Function
                End If
                If Me.SentVentas.ActualizaRucCI(Val(TextBox2.Tag), "", Trim(entrada1), 1, Principal.EmpCodigo) = True Then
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
        ' After either update both identifiers are read again from CLIENTES, and a client with
        ' neither is reported as not invoiceable.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), Principal.EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
        End If
    End Function

End Class
End Namespace
