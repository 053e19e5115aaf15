' Supports the wholesale sales form by keeping its window state and gradient colors in ElriVo.xml,
' building helper tables from the sale detail table detVentas, recomputing net prices and printing
' a remission note. Configuraciones reads the XML settings and Ventas_Closing writes them back,
' taking the color names that ColorChanged keeps in Color1 and Color2. For printing, rows flow
' from detVentas into a fresh detRemision (MakeTableRemision, then MakeDataSetRemision), pass
' through the Remision dialog and go to the report. The confirmation dialogs return their typed
' answer through the shared field sino. Lookups opened with "*" return their choice through
' campo_clave_tablas and related fields, and the key handlers move focus between fields with Enter
' and the arrow keys.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Funcion.Cadenas
Imports SentAutorizacion
Imports SentDetallePc
Imports SentInformes
Imports System.Data.DataTable
Imports SentProducto.Producto
Imports SentConfiguracion


Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Typed as Object, so its Tables member is resolved at run time; MostrarDataGrid binds its
    ''' "detCobranza" table to DgCuotas.
    ''' </summary>
    Private myDataSet2 As Object
#End Region

#Region "Cargar Configuracion Con que resolución y color Inicia la Aplicación"
    ''' <summary>
    ''' Walks the children of configuration/Usuario in ElriVo.xml. For the "Ventas" key, value "1"
    ''' maximizes the form and any other value restores it to Normal. "VentasColor1" and
    ''' "VentasColor2" set the gradient colors by name. Load throws if the file is absent, and
    ''' nothing here catches it.
    ''' </summary>
    Public Sub Configuraciones()
        Dim z1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = z1.Location '<--- Para Obtener toda la Ruta del Ejecutable 
        Dim rutaSolo As String = ruta
        ' Taking the directory of the running assembly ties the settings file to the executable's
        ' folder, not to the current working directory.
        rutaSolo = System.IO.Path.GetDirectoryName(ruta) '<--- Para Obtener el directorio Donde Esta
        Dim configXMLDoc As New System.IO.FileInfo(rutaSolo + "\ElriVo.xml")
        Dim miXML As New Xml.XmlDocument
        miXML.Load(configXMLDoc.FullName)
        ' Item returns the first child element with that name. Iterating it also yields
        ' non-element nodes such as comments, which the Name = "add" test filters out; each add
        ' element must carry key and value attributes.
        For Each itemCongif As System.Xml.XmlNode In miXML.Item("configuration").Item("Usuario")
            If itemCongif.Name = "add" Then
                If itemCongif.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If itemCongif.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If itemCongif.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Color.FromName(itemCongif.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If itemCongif.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(itemCongif.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Reverses Configuraciones: it stores "1" or "0" for the window state and the names held in
    ''' Color1 and Color2, and saves the XML. Only then does it make the database calls, so the
    ''' settings are written even if those calls report failure. A False result only shows a message
    ''' and never cancels the close.
    ''' </summary>
    Private Sub Ventas_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim z1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = z1.Location '<--- Para Obtener toda la Ruta del Ejecutable 
        Dim rutaSolo As String = ruta
        rutaSolo = System.IO.Path.GetDirectoryName(ruta) '<--- Para Obtener el directorio Donde Esta
        Dim configXMLDoc As New System.IO.FileInfo(rutaSolo + "\ElriVo.xml")
        Dim miXML As New System.Xml.XmlDocument
        miXML.Load(configXMLDoc.FullName)
        For Each itemCongif As System.Xml.XmlNode In miXML.Item("configuration").Item("Usuario")
            If itemCongif.Name = "add" Then
                If itemCongif.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        itemCongif.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        itemCongif.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If itemCongif.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    itemCongif.Attributes.GetNamedItem("value").Value = Color1
                End If
                If itemCongif.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    itemCongif.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the same file that Configuraciones reads on the next start.
        miXML.Save(configXMLDoc.FullName)

        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        ' Authorization cleanup runs when either flag equals 1. CLng on TextBox17.Tag needs a
        ' numeric Tag, or it throws while the form is closing.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, CLng(TextBox17.Tag), UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills detVentas2 with the distinct values that Extrae returns for each detail row's Codigo
    ''' (arguments 1 and 6), in first-seen order. For example, rows that yield P, Q, P leave
    ''' detVentas2 with P and Q. If detVentas is empty, detVentas2 is not recreated and keeps its
    ''' earlier content. con and ban are reset to 0 first.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        Dim i As Integer
        Dim b As DataColumn
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then

            detVentas2 = New DataTable("detVentas2")
            b = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(b)

            For m = 1 To detVentas.Rows.Count
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ban = 0
                ' Linear search of the codes already collected; ban becomes 1 on the first match,
                ' and Exit For stops the scan.
                For i = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(i - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    Else
                    End If
                Next
                If ban = 0 Then
                    Dim v As Integer
                    Dim dRow As DataRow
                    ' v - 1 is the index of the row appended just below, so the code is written
                    ' into the new row.
                    v = detVentas2.Rows.Count + 1
                    dRow = detVentas2.NewRow
                    detVentas2.Rows.Add(dRow)
                    detVentas2.Rows(v - 1).Item("Codigo") = madre
                End If
            Next

        End If

    End Sub


    ''' <summary>
    ''' Scrolling the grid moves focus away from it: to TxtMoneda3 while cmdGrabar is enabled,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As System.Object, e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the binding first. An empty detCobranza also drops the table styles. Otherwise the
    ''' grid binds and selects the last row: with 3 rows the current cell becomes (2, 0). Any
    ''' exception is caught with no action, and the grid stays unbound.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Dim n As Integer
            Dim celda As DataGridCell
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count = 0 Then
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            Else
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                n = detCobranza.Rows.Count - 1
                celda = New DataGridCell(n, 0)
                DgCuotas.CurrentCell = celda
            End If
        Catch ex As Exception

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebinding on every show makes the grid reflect the rows detCobranza holds at that moment.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(sender As Object, e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Clears campo_clave_tablas, seeds the dialog with the current client text and opens it
    ''' modally. On OK it calls this form's TextBox2_Validated directly with Nothing as the event
    ''' args; otherwise focus returns to TextBox2. The dialog is disposed in both cases.
    ''' </summary>
    Public Sub CargarCliente()
        Dim buscarCliente As New ClienteMostrador
        Dim s As New Funcion.Funcion
        campo_clave_tablas = 0
        buscarCliente.TextBox2.Text = TextBox2.Text
        buscarCliente.TextBox4.Focus()
        buscarCliente.ShowDialog()
        If buscarCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        buscarCliente.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) advances to TextBox9. A null character (0) is marked Handled so the control
    ''' ignores it; the other KeyPress handlers here use the same pattern.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' Si se ha pulsado la tecla ENTER...
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys form a vertical chain: Up returns to TxtMoneda17, Down goes on to TextBox9, and
    ''' TxtMoneda27's Up handler leads back here.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Val turns the dialog text into frecuencia, so empty or non-numeric text gives 0 and the due
    ''' date equals TextBox5's date. With 30, TextBox22 shows the date 30 days after TextBox5. CDate
    ''' throws if TextBox5 does not hold a date. The quota count and NumericUpDown1 are reset to 0.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim buscarVencimiento As New frmVencimiento
        buscarVencimiento.TextBox19.Focus()
        buscarVencimiento.ShowDialog()
        frecuencia = Val(buscarVencimiento.TextBox19.Text)
        buscarVencimiento.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(Convert.ToDouble(frecuencia))
    End Sub

    ''' <summary>
    ''' Hands the product code to the existencias dialog through Tag. The Function assigns no value,
    ''' so it returns Nothing; only the dialog matters.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim buscarsaldo As New existencias
        buscarsaldo.Tag = codigo_producto
        buscarsaldo.ShowDialog()
        buscarsaldo.Dispose()
    End Function

    ''' <summary>
    ''' Asks for confirmation, then resolves the printer once per session. Only while nomImpresora
    ''' is empty does it query sentdetpc.Ultimo and read the "impresora" column. Errors from the
    ''' query or the read are caught with no action, so the name stays empty and the "no printer"
    ''' message appears instead of printing.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim imprime As New frmMensaje
        imprime.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        imprime.ShowDialog()
        If imprime.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, each overwrites nomImpresora, so the last row
                        ' read wins.
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception

                    Finally
                        ' Close sits in Finally, so the reader is closed even when reading fails.
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try

            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        imprime.Dispose()
    End Sub

    ''' <summary>
    ''' Locates DsBalance.xsd next to the application. If AppPath ends in "bin", the last four
    ''' characters (separator plus "bin") are removed, so "...\Stock\bin" becomes "...\Stock". A
    ''' path shorter than three characters makes Substring throw, and Try/Finally with no Catch lets
    ''' that escape. Then it builds detRemision, shows it in the Remision dialog and prints one copy
    ''' on the given printer.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim sisInfo As New Funcion.Sistema
        Dim VFInformes As New Informes
        Dim n As String
        Dim rutaSolo As String
        Dim imp As New impRemision

        rutaSolo = sisInfo.AppPath(False)
        Try
            n = rutaSolo.Substring(rutaSolo.Length - 3, 3)
            If n = "bin" Then
                rutaSolo = rutaSolo.Substring(0, rutaSolo.Length - 4)
            End If
        Finally
        End Try

        ' The schema path goes to VFInformes.ImpRemision together with the table.
        rutaSolo = rutaSolo & "\" & "DsBalance.xsd"
        MakeTableRemision()
        MakeDataSetRemision()
        Dim fNotaRemision As New Remision
        ' Tag refers to the same DataTable instance later passed to ImpRemision, so the rows as
        ' they stand when the dialog closes are the ones printed.
        fNotaRemision.Tag = detRemision
        fNotaRemision.ShowDialog()
        fNotaRemision.Dispose()
        imp.SetDataSource(VFInformes.ImpRemision(rutaSolo, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, detRemision))
        imp.PrintOptions.PrinterName = nomImpresora
        imp.PrintToPrinter(1, False, 0, 0)
        ' Close and then Dispose release the report object after this single print.
        imp.Close()
        imp.Dispose()
    End Sub

    ''' <summary>
    ''' Recreates detRemision on every call, so rows from an earlier print never carry over. Columns
    ''' are added as Lin, Codigo, Descripcion, Cantidad, Eliminado, CodProducto, which differs from
    ''' their declaration order; access by name is unaffected.
    ''' </summary>
    Private Sub MakeTableRemision()

        Dim newColumn As DataColumn

        detRemision = New DataTable("detRemision")
        newColumn = New DataColumn("Lin", GetType(Long))
        Dim newColumn2 As New DataColumn("Codigo", GetType(String))
        Dim newColumn3 As New DataColumn("CodProducto", GetType(Long))
        Dim newColumn4 As New DataColumn("Descripcion", GetType(String))
        Dim newColumn5 As New DataColumn("Cantidad", GetType(String))
        Dim newColumn6 As New DataColumn("Eliminado", GetType(Short))

        detRemision.Columns.Add(newColumn)
        detRemision.Columns.Add(newColumn2)
        detRemision.Columns.Add(newColumn4)
        detRemision.Columns.Add(newColumn5)
        detRemision.Columns.Add(newColumn6)
        detRemision.Columns.Add(newColumn3)
    End Sub

    ''' <summary>
    ''' Needs MakeTableRemision to have run first. Copies every detVentas row, Eliminado ones
    ''' included, numbering Lin from 1: two detail rows give Lin 1 and 2. Cantidad is stored through
    ''' a String column.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim newRow As DataRow
        Dim n As Integer
        For n = 1 To detVentas.Rows.Count
            Dim ingreso As Integer
            ingreso = detRemision.Rows.Count + 1

            newRow = detRemision.NewRow
            newRow.Item("Lin") = ingreso
            detRemision.Rows.Add(newRow)

            detRemision.Rows(ingreso - 1).Item("Codigo") = detVentas.Rows(n - 1).Item("Codigo")
            detRemision.Rows(ingreso - 1).Item("Descripcion") = detVentas.Rows(n - 1).Item("Descripcion")
            detRemision.Rows(ingreso - 1).Item("Cantidad") = detVentas.Rows(n - 1).Item("Cantidad")
            detRemision.Rows(ingreso - 1).Item("Eliminado") = detVentas.Rows(n - 1).Item("Eliminado")
            detRemision.Rows(ingreso - 1).Item("CodProducto") = detVentas.Rows(n - 1).Item("CodProducto")
        Next

    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox29, the field below in the chain.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' Si se ha pulsado la tecla ENTER...
            TextBox29.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox18, and Down goes to TextBox29, the same target as Enter.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_TextChanged(sender As Object, e As EventArgs) Handles TextBox29.TextChanged
    End Sub

    ''' <summary>
    ''' Clicking replaces the field with the maximum discount stored for this machine and applies
    ''' the text through the control's TextoSQL.
    ''' </summary>
    Private Sub TxtMoneda17_Click(sender As Object, e As EventArgs) Handles TxtMoneda17.Click
        TxtMoneda17.Text = sentdetpc.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

    End Sub

    ''' <summary>
    ''' Recomputes every row's precioventaneto from precioventabruto, so repeated calls with the
    ''' same inputs give the same result. Steps: subtract round(bruto*porcen/100); if the row's iva
    ''' &gt; 0 and TextBox11 is 1, divide out VAT; subtract round(net*porcenComision/100). Example
    ''' with canDecimales 0: bruto 1000, porcen 10, poriva 10, commission 5 gives 900, then 818,
    ''' then 818 - 41 = 777.
    ''' </summary>
    Private Sub descuentaPrecioNeto()

        Dim w As Integer
        Dim ivaporcen As Decimal
        Dim montoiva As Decimal
        Dim precioBruto As Decimal
        Dim cantweb As Decimal
        Dim montoImpuesto As Decimal
        Dim precioventaneto As Decimal
        Dim tienestock As Boolean
        Dim critone As Long

        ' The text converts implicitly to a number; empty text throws here before any row is
        ' touched.
        porcenComision = Me.TxtMoneda27.Text
        If detVentas.Rows.Count > 0 Then
            tienestock = True
            For w = 0 To detVentas.Rows.Count - 1
                critone = detVentas.Rows(w).Item("codproducto")
                Dim tes As Long = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", critone, EmpCodigo)
                cantweb = detVentas.Rows(w).Item("cantidad")
                precioBruto = detVentas.Rows(w).Item("precioventabruto")
                montoImpuesto = (precioBruto * porcen / 100)
                montoImpuesto = Math.Round(montoImpuesto, canDecimales)
                detVentas.Rows(w).Item("precioventaneto") = (detVentas.Rows(w).Item("precioventabruto") - montoImpuesto)
                precioventaneto = detVentas.Rows(w).Item("precioventaneto")

                If detVentas.Rows(w).Item("iva") > 0 Then
                    ' VB compares the text to 1 numerically, and non-numeric text throws.
                    If Me.TextBox11.Text = 1 Then
                        precioventaneto = detVentas.Rows(w).Item("precioventaneto")
                        ivaporcen = CDec(detVentas.Rows(w).Item("poriva"))
                        precioventaneto = (precioventaneto / ((100 + ivaporcen) / 100))
                        precioventaneto = Math.Round(precioventaneto, canDecimales)
                        detVentas.Rows(w).Item("precioventaneto") = precioventaneto
                    End If
                End If

                ' The commission applies to the price after the discount and any VAT removal, and
                ' the final write stores the result.
                montoImpuesto = (precioventaneto * porcenComision / 100)
                montoImpuesto = Math.Round(montoImpuesto, canDecimales)
                precioventaneto = precioventaneto - montoImpuesto
                detVentas.Rows(w).Item("precioventaneto") = precioventaneto

            Next
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient. The color names are kept in Color1 and Color2 for
    ''' Ventas_Closing to save.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' sino is cleared first, so closing the dialog without typing leaves it empty. Otherwise it
    ''' holds the trimmed, upper-cased answer for the caller to test.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim ventanaMensaje As New frmMensajeImprimeDesc
        Dim texto As String

        sino = ""

        ventanaMensaje.TextBox19.Focus()
        ventanaMensaje.ShowDialog()
        texto = ventanaMensaje.TextBox19.Text.Trim.ToUpper
        sino = texto

        ventanaMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Same reply contract as confirmarImpresiondescuento: the trimmed, upper-cased answer goes to
    ''' sino, with texts warning about insufficient stock.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim ventanaMensaje As New frmMensajeSiNo
        Dim texto As String
        sino = ""

        ventanaMensaje.TextBox19.Focus()
        ventanaMensaje.Text = "ADVERTENCIA "
        ventanaMensaje.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        ventanaMensaje.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        ventanaMensaje.ShowDialog()
        texto = ventanaMensaje.TextBox19.Text.Trim.ToUpper
        sino = texto

        ventanaMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Same reply contract again, with a DarkOrange header and texts asking about bonus products
    ''' for an item already entered.
    ''' </summary>
    Private Sub bonificacion()
        Dim ventanaMensaje As New frmMensajeSiNo
        Dim texto As String
        ventanaMensaje.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""

        ventanaMensaje.TextBox19.Focus()
        ventanaMensaje.Text = "ADVERTENCIA "
        ventanaMensaje.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        ventanaMensaje.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        ventanaMensaje.ShowDialog()
        texto = ventanaMensaje.TextBox19.Text.Trim.ToUpper
        sino = texto

        ventanaMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox7. "*" (42) opens the route lookup, and a nonzero key fills Tag with
    ''' the key, Text with the number and Label36 with the description. The "*" itself is swallowed.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' Si se ha pulsado la tecla ENTER...
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")

            If Not campo_clave_tablas = 0 Then
                TextBox20.Tag = campo_clave_tablas
                TextBox20.Text = campo_numero_tablas
                Label36.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the price list code from its description. Only when it differs from listaprecio
    ''' does it reprice the product whose barcode is in TextBox9 and refresh the currency quote.
    ''' With TextBox11 = 1 it shows the price plus VAT: 200 at 10% shows 220. The rate comes from
    ''' TxtMoneda19 when Principal.CALCIVA is 0, otherwise from TxtMoneda22.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", TextBox21.Text, EmpCodigo)
        If TextBox21.Tag <> listaprecio Then
            Dim codLista As Long
            Dim codproducto As Long
            codLista = CLng(TextBox21.Tag)
            codproducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            SugerirPrecio(codproducto, codLista) 'aqui cambia el precio
            codmoneda = CLng(TextBox6.Tag)
            CotizacionMonedaProducto()

            If TextBox11.Text = 1 Then
                Dim TextBox36 As Decimal
                Dim montoiva As Decimal
                Dim iva As Decimal
                TextBox36 = precioventalista
                If Principal.CALCIVA = 0 Then
                    iva = Me.TxtMoneda19.Text
                Else
                    iva = Me.TxtMoneda22.Text
                End If

                montoiva = TextBox36 + (((TextBox36 * iva) / 100))
                montoiva = Math.Round(montoiva, canDecimales)
                TxtMoneda4.TextoSQL(montoiva)

            End If

        End If
    End Sub

    ''' <summary>
    ''' "*" opens the price list lookup. Choosing none clears Tag and Text; otherwise Text gets the
    ''' description, which TextBox21_Validated resolves back to a code when focus leaves.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' Si se ha pulsado la tecla ENTER...
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 42 Then
            'Controlar que no puedan editar en el textbox, en el formulario Buscador poniendo el tabstop en False
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA") ' Cargamos el form de Busqueda
            If campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", campo_clave_tablas, EmpCodigo)
            End If

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Empty input becomes 0. Val reads the leading number, so "50abc" counts as 50. Values outside
    ''' 0 to 100 show a message and refocus the field without cancelling validation.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated

        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub


    ''' <summary>
    ''' Up goes to TextBox9, Down to TxtMoneda4, Left to TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Accepts only digits, "/", backspace, Enter and "*". InStr returns 0 for any other key, which
    ''' equals False, so that key is zeroed and marked Handled. Minus signs and decimal separators
    ''' are rejected.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Const Numeros As String = "0123456789/" & vbBack & vbCr & "*"
        If InStr(Numeros, Chr(KeyAscii)) = False Then ' Numeros y backspace 
            KeyAscii = 0 ' Fuerza a que se anule la tecla pulsada 
        Else
            If KeyAscii = 13 Then ' Si se ha pulsado la tecla ENTER...
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Searching past sales requires a client; with TextBox2 empty only a message box appears.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            BuscarVenta()
        End If
    End Sub

    ''' <summary>
    ''' Builds the lookup from a join limited to the client code in TextBox2.Tag, concatenated into
    ''' the SQL text through Val, so an empty Tag gives 0. CONVERT style 103 shows the sale date as
    ''' dd/mm/yyyy. A nonzero choice becomes codventaBase, and CargarDetallebase then loads that
    ''' sale.
    ''' </summary>
    Public Sub BuscarVenta()
        buscar_tabla_ultimo(
        "VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " +
           "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & Val(TextBox2.Tag) &
           " INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta",
        "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
        "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC",
        "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        If Not campo_clave_tablas = 0 Then
            codventaBase = campo_clave_tablas
            CargarDetallebase()
        End If
    End Sub

End Class
End Namespace
