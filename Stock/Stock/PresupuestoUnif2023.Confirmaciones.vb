' Supports a sales budget form: typing and checking the branch field, keeping the window state and
' two gradient colours in ElriVo.xml next to the executable, spreading one discount percentage
' over every detail row, and opening the yes/no and client dialogs that the other handlers use.
' Each dialog helper leaves the typed answer in the shared field sino or sinodesc, and the caller
' reads it right after the call. The discount handler rewrites each row of detPresupuestoVentas
' and calls MakeTotales after each row. Because of Option Compare Text, the string tests with =
' and InStr here ignore case.
Option Compare Text
Imports Funcion
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports SentVentas.Ventas
Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keystrokes are filtered against an allowed set of letters, digits, a few symbols, Backspace,
    ''' Enter, space and '*'; setting o_key to 0 marks the key to be dropped through e.Handled.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim o_key As Short
        o_key = Asc(e.KeyChar)
        Dim valido_string = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(valido_string, Chr(o_key)) = 0 Then
            o_key = 0
        Else
            ' Enter (13) moves on to TextBox3 and is not suppressed.
            If o_key = 13 Then
                TextBox3.Focus()
            End If
            ' '*' (42) opens the lookup over the SUCURSAL table instead of being typed; the
            ' asterisk itself is then swallowed.
            If o_key = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 from the lookup means nothing was chosen, so the field keeps its
                ' previous tag, text and label.
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                o_key = 0
            End If
        End If
        If o_key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        ' Up leaves focus where it is, and Down moves on to TextBox3, the same target as Enter in
        ' KeyPress.
        If e.KeyCode = Keys.Up Then
            TextBox17.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' The check runs only while cmdGrabar is enabled. An empty field returns early and leaves
        ' the tag and Label31 as they were.
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub

            Label31.Text = ""
            ' Validar_Tabla gives back the CODSUCURSAL key for the typed NUMSUCURSAL. A result of
            ' 0 counts as not found, and focus is sent back to the field.
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file, configuration/Usuario
    ''' and the key and value attributes of every add node must exist, or this throws.
    ''' </summary>
    Public Sub Configuraciones()
        ' Only the folder of the executing assembly is used. The DirectoryInfo is built on the
        ' file path just to get its full name.
        Dim roaming As Assembly = Assembly.GetExecutingAssembly()
        Dim temporaryFilePath As String = roaming.Location
        Dim directoryPath As String = temporaryFilePath
        directoryPath = Path.GetDirectoryName(temporaryFilePath)

        Dim dirInfo As DirectoryInfo
        dirInfo = New DirectoryInfo(directoryPath + "\ElriVo.xml")

        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(dirInfo.FullName)
        Dim tmpNode As XmlNode
        ' Each add node under configuration/Usuario is matched by its key attribute, so keys the
        ' form does not know are skipped. A value of "1" for PresupuestoVentas maximizes the
        ' window, and any other value restores it.
        For Each tmpNode In doc("configuration")("Usuario")
            If tmpNode.Name = "add" Then
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If tmpNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then
                    ' The colour value is taken as a colour name by Color.FromName.
                    TopLeftColor.Color = Color.FromName(tmpNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then
                    BottomRightColor.Color = Color.FromName(tmpNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same ElriVo.xml file. It loads the file, overwrites the value
    ''' of the three known keys and saves the file back in place. A missing file or node therefore
    ''' throws while the form closes, and keys absent from the file are never added.
    ''' </summary>
    Private Sub PresupuestoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim roaming As Assembly = Assembly.GetExecutingAssembly()
        Dim temporaryFilePath As String = roaming.Location
        Dim directoryPath As String = temporaryFilePath
        directoryPath = Path.GetDirectoryName(temporaryFilePath)
        Dim dirInfo As DirectoryInfo = New DirectoryInfo(directoryPath + "\ElriVo.xml")

        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(dirInfo.FullName)
        Dim tmpNode As XmlNode
        For Each tmpNode In doc("configuration")("Usuario")
            If tmpNode.Name = "add" Then
                '----- Guardando en el XML
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' The "1"/"0" written here is the value that Configuraciones reads back to
                        ' choose between Maximized and Normal.
                        tmpNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        tmpNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' The colour values are copied from the fields Color1 and Color2 as they stand, so
                ' whatever those fields hold at close time is what the next Configuraciones call
                ' reads.
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor1" Then tmpNode.Attributes.GetNamedItem("value").Value = Color1
                If tmpNode.Attributes.GetNamedItem("key").Value = "PresupuestoVentasColor2" Then tmpNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        doc.Save(dirInfo.FullName)
    End Sub

    ''' <summary>
    ''' Rebuilds detPresupuestoVentas2 as a one-column table holding each distinct value that
    ''' Cadenas.Extrae (arguments 1 and 6) derives from the Codigo of the detail rows, in order of
    ''' first appearance. When the detail table is empty the table is not rebuilt at all.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detPresupuestoVentas.Rows.Count > 0 Then
            detPresupuestoVentas2 = New DataTable("detPresupuestoVentas2")
            Dim j As Integer
            Dim columna As DataColumn = New DataColumn("Codigo", GetType(String))
            detPresupuestoVentas2.Columns.Add(columna)
            For m = 1 To detPresupuestoVentas.Rows.Count
                ban = 0
                madre = Cadenas.Extrae(detPresupuestoVentas.Rows(m - 1)("Codigo"), 1, 6)
                ' Linear search of the keys gathered so far; ban becomes 1 on a match so the
                ' duplicate is not added. With codes that give A, B, A, the result is A, B.
                For j = 1 To detPresupuestoVentas2.Rows.Count
                    madretabla = detPresupuestoVentas2.Rows(j - 1)("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim fila As DataRow
                    ' posicion is counted before Add, so posicion - 1 is the index of the row just
                    ' added.
                    Dim posicion As Integer = detPresupuestoVentas2.Rows.Count + 1
                    fila = detPresupuestoVentas2.NewRow()
                    detPresupuestoVentas2.Rows.Add(fila)
                    detPresupuestoVentas2.Rows(posicion - 1)("Codigo") = madre
                End If
            Next
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the grid moves focus out of it: to TxtMoneda3 while editing, otherwise to
        ' cmdNuevo.
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub


    Private Sub TxtMoneda17_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            ' The discount is applied only in the two save modes whose caption starts with
            ' "&Grabar". An empty box is treated as 0, and a value over 100 is rejected before
            ' anything else.
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda17.Text.Length = 0 Then TxtMoneda17.Text = 0
                porcen = TxtMoneda17.Text
                If TxtMoneda17.Text > 100 Then
                    Mensaje("El descuento a conceder no puede exceder el 100 % !! ")
                    TxtMoneda17.Focus()
                    Exit Sub
                End If
                ' A positive discount with tipoPrecio 1 needs a confirmation, and a zero discount
                ' with Tipoventaneta 1 needs one too. An answer of NO or an empty answer resets
                ' the discount to 0 and stops.
                If porcen > 0 And tipoPrecio = 1 Then
                    confirmardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If porcen = 0 And Tipoventaneta = 1 Then
                    ingresardescuento()
                    If sino = "NO" Or sino = "" Then
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                End If
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Dim i As Integer
                    Dim descuentoTotal, descuentoUnitario, cantidad, precioBruto, precioSinIva, montoIva, precioNeto, porcentajeIva, costo, costoConIva, porIva As Decimal
                    Dim codEstado, codProducto As Long
                    Dim sinOferta As Boolean = True
                    Dim cotizacion As Decimal
                    ' The rate in TxtMoneda1 is the divisor of the cost conversion below, so an
                    ' empty box, text that is not a number, or zero stops the handler here before
                    ' any row changes.
                    If Not Decimal.TryParse(TxtMoneda1.Text, cotizacion) OrElse cotizacion = 0 Then
                        Mensaje("Debe ingresar la cotización de la moneda")
                        TxtMoneda1.Focus()
                        Exit Sub
                    End If
                    ' First pass: if a discount is set and any product's state number is "OFE",
                    ' the whole discount is refused and reset to 0 before any row is touched.
                    For i = 0 To detPresupuestoVentas.Rows.Count - 1
                        codProducto = detPresupuestoVentas.Rows(i)("codproducto")
                        codEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo, True)
                        If porcen > 0 AndAlso sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codEstado, EmpCodigo, True) = "OFE" Then
                            sinOferta = False
                            Exit For
                        End If
                    Next
                    If Not sinOferta Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = "0"
                        TxtMoneda17.Focus()
                        Exit Sub
                    End If
                    For i = 0 To detPresupuestoVentas.Rows.Count - 1
                        codProducto = detPresupuestoVentas.Rows(i)("codproducto")
                        codEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo, True)
                        ' A product whose state number is "OFE" stops the whole loop when a
                        ' discount is set. Offer rows were already checked before this loop,
                        ' so no row is rewritten before it.
                        If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codEstado, EmpCodigo, True) = "OFE" Then
                            If porcen > 0 Then
                                sinOferta = False
                                Exit For
                            End If
                        End If
                        cantidad = detPresupuestoVentas.Rows(i)("cantidad")
                        precioBruto = detPresupuestoVentas.Rows(i)("precioventabruto")
                        ' Worked example: price 200, discount 10 and quantity 3 give 20 off per
                        ' unit and a Descuento of 60, both rounded to canDecimales. The net price
                        ' becomes 180, and gravadabruta becomes Ajuste(3 × 180) = 540.
                        descuentoUnitario = precioBruto * porcen / 100
                        descuentoUnitario = Math.Round(descuentoUnitario, canDecimales)
                        descuentoTotal = cantidad * precioBruto * porcen / 100
                        descuentoTotal = Math.Round(descuentoTotal, canDecimales)
                        detPresupuestoVentas.Rows(i)("PorDesc") = porcen
                        detPresupuestoVentas.Rows(i)("Descuento") = descuentoTotal
                        detPresupuestoVentas.Rows(i)("precioventaneto") = detPresupuestoVentas.Rows(i)("precioventabruto") - descuentoUnitario
                        precionetociva = sentFuncion.Ajuste(detPresupuestoVentas.Rows(i)("precioventabruto") - detPresupuestoVentas.Rows(i)("precioventabruto") * detPresupuestoVentas.Rows(i)("PorDesc") / 100, canDecimales)
                        detPresupuestoVentas.Rows(i)("gravadabruta") = sentFuncion.Ajuste(cantidad * precionetociva, canDecimales)
                        ' The computed values go through TxtMoneda6 and TxtMoneda3 and their
                        ' TextoSQL call. The row then receives the text those controls hold
                        ' afterwards, and both boxes are cleared so no value is left in them.
                        TxtMoneda6.Text = detPresupuestoVentas.Rows(i)("gravadabruta")
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda3.Text = precionetociva
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        detPresupuestoVentas.Rows(i)("precioventanetoiva") = TxtMoneda3.Text
                        detPresupuestoVentas.Rows(i)("gravadabruta") = TxtMoneda6.Text
                        TxtMoneda6.Text = ""
                        TxtMoneda3.Text = ""
                        ' IVA is worked out only for rows with a positive rate. When TextBox11
                        ' holds 1, the net price is divided by (100 + rate)/100 first. At a 10 %
                        ' rate and 0 decimals, 180 becomes round(163.64) = 164, and with quantity
                        ' 3 the IVA is 3 × 164 × 10/100 = 49.2.
                        If detPresupuestoVentas.Rows(i)("poriva") > 0 Then
                            If TextBox11.Text = 1 Then
                                precioNeto = detPresupuestoVentas.Rows(i)("precioventaneto")
                                porcentajeIva = detPresupuestoVentas.Rows(i)("poriva")
                                precioSinIva = Math.Round(precioNeto / ((100 + porcentajeIva) / 100), canDecimales)
                                detPresupuestoVentas.Rows(i)("precioventaneto") = precioSinIva
                            End If
                            montoIva = cantidad * detPresupuestoVentas.Rows(i)("precioventaneto") * detPresupuestoVentas.Rows(i)("poriva") / 100
                            detPresupuestoVentas.Rows(i)("iva") = montoIva
                        End If
                        porIva = detPresupuestoVentas.Rows(i)("PorIva")
                        costo = detPresupuestoVentas.Rows(i)("Costopromedio")
                        ' TxtMoneda1 was checked before the loop to hold a non-zero number.
                        costo = sentFuncion.Ajuste(CDec(Convert.ToDouble(costo) * TxtMoneda15.Text / TxtMoneda1.Text), canDecimales)
                        costoConIva = costo + costo * porIva / 100
                        costoConIva = sentFuncion.Ajuste(costoConIva, canDecimales)
                        ' A discounted price below cost with IVA calls mensajecosto. If sino then
                        ' reads NO or is empty, the handler clears TextBox10 and TxtMoneda4 and
                        ' stops; rows already handled keep their new values.
                        If precionetociva < costoConIva Then
                            mensajecosto()
                            If sino = "NO" Or sino = "" Then
                                TextBox10.Text = ""
                                TxtMoneda4.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Totals are recalculated after every row, so they match the rows
                        ' rewritten up to that point.
                        MakeTotales()
                    Next
                    If Not sinOferta Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        porcen = 0
                        TxtMoneda17.Text = "0"
                        TxtMoneda17.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each dialog helper clears sino first, shows frmMensajeSiNo modally, and stores the trimmed
    ''' upper-case text of TextBox19. If the dialog is closed without typing, the callers see an
    ''' empty string and treat it like NO.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim mensajeSiNo As frmMensajeSiNo = New frmMensajeSiNo()
        sino = ""
        mensajeSiNo.TextBox19.Focus()
        mensajeSiNo.Text = "Confirmación de Descuento "
        mensajeSiNo.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        mensajeSiNo.Label1.Text = "DESEA CONTINUAR? "
        mensajeSiNo.ShowDialog()
        sino = mensajeSiNo.TextBox19.Text.Trim().ToUpper()
        mensajeSiNo.Dispose()
    End Sub

    Private Sub ingresardescuento()
        Dim mensajeSiNo As frmMensajeSiNo = New frmMensajeSiNo()
        sino = ""
        mensajeSiNo.TextBox19.Focus()
        mensajeSiNo.Text = "Ingresar Descuento "
        mensajeSiNo.Label35.Text = "NO HA INGRESADO DESCUENTO"
        mensajeSiNo.Label1.Text = "¿DESEA CONTINUAR? "
        mensajeSiNo.ShowDialog()
        sino = mensajeSiNo.TextBox19.Text.Trim().ToUpper()
        mensajeSiNo.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the existencias form modally for the product code passed in through its Tag, then
    ''' disposes it.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long) As Object
        Dim formExistencias As existencias = New existencias()
        formExistencias.Tag = codigo_producto
        formExistencias.ShowDialog()
        formExistencias.Dispose()
    End Function

    ''' <summary>
    ''' Van 0 takes the path that hands the digits in TextBox2 to a ClienteMostrador2 form for a new
    ''' client. Any other Van opens the client already in TextBox2 with its identity fields locked
    ''' and the modify button shown.
    ''' </summary>
    Public Sub CargarCliente(ByVal Van As Long)
        Dim cliente As ClienteMostrador2 = New ClienteMostrador2()
        Dim funciones As Funcion.Funcion = New Funcion.Funcion()
        Campo_clave_tablas = 0
        Dim caracteres_invalidos As String
        Dim longitud, posicion As Integer
        Dim caracter As String
        Dim argumentos As System.EventArgs
        If Van = 0 Then
            ' Each character of TextBox2 found in this list stops the call with a message. Digits
            ' and the hyphen are not in the list, so they pass.
            caracteres_invalidos = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
            longitud = TextBox2.Text.Trim().Length
            For posicion = 0 To longitud - 1
                caracter = TextBox2.Text.Substring(posicion, 1)
                If InStr(caracteres_invalidos, caracter) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next
            cliente.TextBox2.Text = TextBox2.Text
            cliente.TextBox18.Focus()
            If cliente.DialogResult = DialogResult.OK Then
                TextBox2_Validated(Me, argumentos)
            Else
                TextBox2.Focus()
            End If
        Else
            cliente.TextBox1.Text = TextBox2.Text
            cliente.TextBox1.Tag = TextBox2.Tag
            cliente.TextBox2.Enabled = False
            cliente.TextBox4.Enabled = False
            cliente.TextBox17.Enabled = False
            cliente.TextBox18.Enabled = False
            cliente.TextBox7.Enabled = False
            cliente.cmdModificar.Visible = True
            cliente.TextBox6.Focus()
        End If
        ' The dialog is shown modally once for both paths. On OK, TextBox2_Validated is run again
        ' when TextBox2 is not empty so the form reloads the client; otherwise focus goes back to
        ' TextBox2.
        cliente.ShowDialog()
        Dim argumentosValidacion As System.EventArgs
        If cliente.DialogResult = DialogResult.OK Then
            If TextBox2.Text <> "" Then TextBox2_Validated(Me, argumentosValidacion)
        Else
            TextBox2.Focus()
        End If
        cliente.Dispose()
    End Sub

    Private Sub confirmarImpresiondescuento()
        ' Works like the yes/no helpers, but it fills sinodesc instead of sino.
        Dim mensajeDescuento As frmMensajeImprimeDesc = New frmMensajeImprimeDesc()
        sinodesc = ""
        mensajeDescuento.TextBox19.Focus()
        mensajeDescuento.ShowDialog()
        sinodesc = mensajeDescuento.TextBox19.Text.Trim().ToUpper()
        mensajeDescuento.Dispose()
    End Sub

    Private Sub confirmarVentaMercaderiaSinStock()
        Dim mensajeSiNo As frmMensajeSiNo = New frmMensajeSiNo()
        sino = ""
        mensajeSiNo.TextBox19.Focus()
        mensajeSiNo.Text = "ADVERTENCIA "
        mensajeSiNo.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        mensajeSiNo.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        mensajeSiNo.ShowDialog()
        sino = mensajeSiNo.TextBox19.Text.Trim().ToUpper()
        mensajeSiNo.Dispose()
    End Sub

    Private Sub confirmarImpresionDirecta()
        Dim mensajeSiNo As frmMensajeSiNo = New frmMensajeSiNo()
        sino = ""
        mensajeSiNo.TextBox19.Focus()
        mensajeSiNo.Text = "ADVERTENCIA "
        mensajeSiNo.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        mensajeSiNo.Label1.Text = "DESEA PRESUPUESTAR DE TODOS MODOS? "
        mensajeSiNo.ShowDialog()
        sino = mensajeSiNo.TextBox19.Text.Trim().ToUpper()
        mensajeSiNo.Dispose()
    End Sub

    ''' <summary>
    ''' Asks first whether to change the RUC. Any answer but SI goes on to the same question for the
    ''' cédula, and a second answer other than SI leaves without changes. The final re-read of RUC
    ''' and cédula is reached only after ActualizaRucCI succeeds, because every failure and every
    ''' cancel exits earlier.
    ''' </summary>
    Private Function ActualizarRucClienteayer() As Object
        Dim caracteres_invalidos As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        Dim nuevoRuc, nuevaCedula As String
        Dim respuesta As String = InputBox("Realmente desea Modificar o Agregar Ruc Cliente ?? - SI/NO", "", "")
        respuesta = respuesta.ToUpper().Trim()
        If respuesta = "SI" Then
            nuevoRuc = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
            nuevoRuc = nuevoRuc.Trim()
            If nuevoRuc <> "" Then
                ' The RUC must be at most 20 characters, contain a hyphen, and have no character
                ' from the rejected list.
                If nuevoRuc.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TextBox2.Focus()
                    Exit Function
                End If
                If nuevoRuc.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TextBox2.Focus()
                    Exit Function
                End If
                Dim longitud As Integer = nuevoRuc.Trim().Length
                Dim posicion As Integer
                Dim numero, digito, digitoCalculado As String
                For posicion = 0 To longitud - 1
                    Dim caracter As String = nuevoRuc.Substring(posicion, 1)
                    If InStr(caracteres_invalidos, caracter) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TextBox2.Focus()
                        Exit Function
                    End If
                Next
                ' The split is at the last hyphen. For "80012345-6", numero is "80012345" and
                ' digito is "6", which must equal what getDV returns for numero. When nothing
                ' follows the hyphen, the check digit is not tested.
                numero = nuevoRuc.Substring(0, nuevoRuc.LastIndexOf("-"))
                If nuevoRuc.LastIndexOf("-") + 1 < Len(nuevoRuc.Trim()) Then
                    digito = nuevoRuc.Substring(nuevoRuc.LastIndexOf("-") + 1, 1)
                    digitoCalculado = sentFuncion.getDV(numero)
                    If digitoCalculado <> digito Then
                        Mensaje("El digito verificador ingresado es incorrecto")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
                ' The client key is read from TextBox2.Tag. The fourth argument picks what to
                ' update: 0 sends the RUC with an empty cédula here, and 1 below sends the cédula
                ' with an empty RUC.
                If Me.SentVentas.ActualizaRucCI(CLng(Val(TextBox2.Tag)), nuevoRuc.Trim(), "", 0, EmpCodigo) Then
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
            respuesta = InputBox("Realmente desea Modificar o Agregar Cedula Cliente ?? - SI/NO", "", "")
            respuesta = respuesta.ToUpper().Trim()
            If respuesta = "SI" Then
                nuevaCedula = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If nuevaCedula.Trim() <> "" Then
                    ' The cédula must be 5 to 20 characters and numeric. These checks apply only
                    ' when the text is not blank.
                    If nuevaCedula.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    If nuevaCedula.Length < 5 Then
                        Mensaje("La cantidad de digitos ingresados es inferior al limite")
                        TextBox2.Focus()
                        Exit Function
                    End If
                    If Not IsNumeric(nuevaCedula) Then
                        Mensaje("Nº de C.I. no válido, solo debe ingresar números")
                        TextBox2.Focus()
                        Exit Function
                    End If
                End If
                If Me.SentVentas.ActualizaRucCI(CLng(Val(TextBox2.Tag)), "", nuevaCedula.Trim(), 1, EmpCodigo) Then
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
        ' The shared ruc and cedula fields are refreshed from CLIENTES. If both come back empty,
        ' the client cannot be used for invoicing and focus returns to TextBox2.
        ruc = sentFuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        cedula = sentFuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TextBox2.Tag), EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TextBox2.Focus()
        End If
    End Function
End Class
End Namespace
