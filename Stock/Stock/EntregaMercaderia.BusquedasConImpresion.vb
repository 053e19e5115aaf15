' Handles the keys, lookups and checks of a goods delivery form. The user picks a document type
' and a sale number, the sale's detail lines are read to see whether any remain undelivered, and
' only then is the sale bound into the form for delivery. Pressing an asterisk in several code
' boxes opens a search dialog through buscar_tabla, which leaves the chosen key in the shared
' field campo_clave_tablas for the caller to read next. Window state and two color names are read
' from, and written back to, an XML settings file beside the assembly.
Imports Funcion.Funcion
Imports sentEntregaMercaderia.EntregaMercaderia
Imports System.ComponentModel
Imports SentInformes.Informes
Imports LaMarvin.Windows.Forms
Imports Funcion.Sistema
Imports System.Math
Imports System.Data.SqlClient
Imports System.Xml
Namespace stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Holds the key picked in the last search dialog. buscar_tabla and buscar_producto reset it to
    ''' 0 before showing the dialog, so callers read "0" when the user cancels.
    ''' </summary>
    Dim campo_clave_tablas As String
    ''' <summary>
    ''' Color1 and Color2 are written into the settings file when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' decimales is the currency's DECIMALES value and canDecimales the count derived from it in
    ''' DecimalMoneda.
    ''' </summary>
    Dim decimales, canDecimales As Integer

    ''' <summary>
    ''' Keys missing from StringCadena are swallowed. The asterisk test runs after that filter, so
    ''' the search opens only if StringCadena itself contains the asterisk.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If intKeyAscii = 42 Then
            Dim dss As New DataSet
            ' Leaves the chosen CODCOMPROBANTE in campo_clave_tablas, or "0" if the dialog was
            ' cancelled.
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            ' The old binding must go first, because WinForms refuses a second binding to the same
            ' Text property.
            TextBox3.DataBindings.Clear()
            dss.Dispose()
            dss.Clear()
            ' Fetches the NUMTIPOCOMPRO for the chosen key and shows it through the dataset's
            ' NUMCODIGO column. A cancelled search passes Val("0"), which is 0.
            dss = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dss, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox3, this box does not filter characters. Enter moves on and the asterisk opens
    ''' a search over VENTAS.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            CheckBox1.Focus()
        End If
        If intKeyAscii = 42 Then
            Dim dss As New DataSet
            ' VENTAS has no separate description here, so NUMVENTA serves as both the searched and
            ' the shown column.
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox4.DataBindings.Clear()
            dss.Dispose()
            dss.Clear()
            dss = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(campo_clave_tablas), EmpCodigo)
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dss, "Table.NUMCODIGO"))
            TextBox4.Text = TextBox4.Text.Trim
            e.Handled = True
        End If
        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case 38 ' Up
                TxtMoneda3.Focus()
            Case 40 ' Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The dependent-table check reports through Mensaje and sets TextBox3.Tag. A non-zero Tag
    ''' means the document type was found.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If Not TextBox3.Tag = 0 Then
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            ' A found type whose Text is empty is taken as a type with no number range. The box,
            ' its Tag and its label are then cleared so the user must choose again.
            If TextBox3.Text = "" Then
                Mensaje("Este comprobante no tiene un rango de numero asignado")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The check runs only while saving is enabled; in browse mode leaving the box does
        ' nothing.
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim numero As String
            Dim entregado As Boolean = True
            Dim cant As Long = 0
            Dim cantNoEntregada As Long = 0
            Dim codcuenta As Long
            ' The document type code in TextBox3.Tag narrows the existence check and the sale code below.
            codcuenta = TextBox3.Tag
            ' The extra argument appends "AND CODCOMPROBANTE = n" to the company filter, so the
            ' number only matches within the chosen document type. A result of 0 means no match.
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcuenta & " ")
            ' TextBox1 gets the sale code matched by number, company and document type. That code drives
            ' the detail read, which happens before the existence check.
            TextBox1.Text = existeCompro
            dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))
            With dr
                Do While .Read()
                    ' A line counts as delivered only when sold and delivered quantities are
                    ' equal. Example: lines (10,10) and (5,3) give cant 1, cantNoEntregada 1 and
                    ' entregado False.
                    If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                        cant += 1
                    Else
                        cantNoEntregada += 1
                        entregado = False
                    End If
                Loop
                .Close()
            End With
            ' The existence check comes after the detail read, so the reader has already been
            ' opened and closed even for a missing sale.
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
            ' If the reader returned no rows, entregado stays True and the sale is reported as
            ' fully delivered.
            If entregado = False Then
                numero = TextBox1.Text
                AsignarDataBindsBuscar(numero)
                ' Today's date, formatted dd/MM/yyyy, is filled in only when the save button's
                ' caption is "&Grabar".
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox5.Text = Format(Now, "dd/MM/yyyy")
                End If
                DeshabilitarBotones()
                CheckBox1.Focus()
            Else
                Mensaje("Ese comprabante ya fue entregado en su totalidad")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Reads the DECIMALES value of the currency whose number is in TextBox11. Zero means amounts
    ''' have no decimals; any other value selects the CANDECIMALESIMPORTE count.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub


    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", vbYesNo) = vbYes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking a grid row loads that row into the edit boxes, but only while saving is enabled.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        Try


            Dim dgLista As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = dgLista.HitTest(e.X, e.Y)
            ' Linea takes the first column of the clicked row. Any exception from the row lookup
            ' or from CargarLinea is swallowed by the empty Catch.
            Linea = dgDetalle.Item(myHitInfo.Row, 0)
            dgDetalle.Select(myHitInfo.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 ' Up
                TextBox3.Focus()
            Case 40 ' Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38 ' Up
                TextBox3.Focus()
            Case 40 ' Down
                CheckBox1.Focus()
        End Select
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then

        End If

        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub



    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

    End Sub

    ''' <summary>
    ''' Asks for confirmation through frmMensaje, then prints to the printer named in nomImpresora.
    ''' An empty name only shows a message.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim obj As New frmMensaje
        obj.lblMensaje.Text = "Desea imprimir este Comprobante"
        obj.ShowDialog()
        If (obj.DialogResult = DialogResult.Yes) Then
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If

        obj.Dispose()
    End Sub

    ''' <summary>
    ''' Sends the impFacturas report to the given printer and then releases it.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim carpPadre As String
        Dim inf As New Funcion.Sistema
        Dim i As New SentInformes.Informes
        Dim rpt As New impFacturas
        Dim carp As String = inf.AppPath(False)
        carpPadre = carp
        Try
            ' When the application path ends in "bin", the parent folder is used, so "C:\App\bin"
            ' becomes "C:\App". A path shorter than three characters makes Substring throw, and
            ' the Try has no Catch.
            Dim umlt As String = carp.ToString.Substring(carp.Length - 3, 3)
            If umlt = "bin" Then
                carpPadre = carp.ToString.Substring(0, carp.Length - 4)
            End If
        Finally
        End Try
        carpPadre &= "\DsBalance.xsd"

        rpt.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, uncollated.
        rpt.PrintToPrinter(1, False, 0, 0)
        rpt.Close()
        rpt.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Sets the shared search globals read by BuscarCodigo. The description joins the trimmed
    ''' product and line names with " - ", and the barcode serves as the number column.
    ''' </summary>
    Public Sub buscar_producto()
        Dim objBuscarCod As New BuscarCodigo
        Dim sentFunc As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        objBuscarCod.sentencia_where = "P.CODEMPRESA = "
        objBuscarCod.Text = "Producto"
        objBuscarCod.ShowDialog()
        If objBuscarCod.DialogResult = DialogResult.OK Then
            Dim dsResultado As parametros = objBuscarCod.ResultadoBusqueda
            campo_clave_tablas = dsResultado.CodBuscar
        End If
        objBuscarCod.Dispose()
    End Sub

    ''' <summary>
    ''' Searches sales whose ESTADO is not 5. On OK the sale is bound and its detail loaded, without
    ''' the delivered-quantity check that TextBox4_Validated applies.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim objBuscarCod As New BuscarCodigo
        Dim sentFunc As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "CODVENTA"
        ' The CASE covers only MODALIDADPAGO 0 and 1. Any other value yields NULL, which turns the
        ' whole concatenated description into NULL in SQL Server.
        DescripcionBus = "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)"
        ' Style 103 formats the sale date as dd/mm/yyyy for the dialog's number column.
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAVENTA, 103)"
        NombretablaBus = "VENTAS"
        objBuscarCod.sentencia_where = "ESTADO <> 5 AND CODEMPRESA = "
        objBuscarCod.Text = "Ventas"
        objBuscarCod.ordenCodigo.Text = "Fecha"
        objBuscarCod.ShowDialog()
        Dim numero As String
        If objBuscarCod.DialogResult = DialogResult.OK Then
            Dim dsResultado As parametros = objBuscarCod.ResultadoBusqueda
            ' TextBox1 receives the CODVENTA. CargarDatos is set before CargarDetalle is called.
            TextBox1.Text = dsResultado.CodBuscar
            numero = dsResultado.CodBuscar
            AsignarDataBindsBuscar(numero)
            CargarDatos = True
            CargarDetalle()
        End If
        objBuscarCod.Dispose()

    End Sub

    ''' <summary>
    ''' Maps its arguments onto the shared search globals: the key column, the description column,
    ''' the number column and the table. The result comes back only through campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim objBuscarCod As New BuscarCodigo
        Dim sentFunc As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        objBuscarCod.Text = nombre_tabla
        objBuscarCod.ShowDialog()
        If objBuscarCod.DialogResult = DialogResult.OK Then
            Dim dsResultado As parametros = objBuscarCod.ResultadoBusqueda
            campo_clave_tablas = dsResultado.CodBuscar
        End If
        objBuscarCod.Dispose()
    End Sub

    ''' <summary>
    ''' Accepts letters (Spanish letters included), digits, the characters / &amp; # @, backspace,
    ''' Enter, space and the asterisk; anything else is swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        Dim nums As Object
        nums = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(nums, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TextBox2.Focus()
            End If
            ' The asterisk is swallowed and opens a branch search. The branch number and name are
            ' then looked up from the chosen CODSUCURSAL, which is "0" if the dialog was
            ' cancelled.
            If intKeyAscii = 42 Then
                intKeyAscii = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            End If
        End If

        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up is left unhandled here; only Down moves focus.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case 38 ' Up
            Case 40 ' Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty box is skipped and keeps its previous Tag. Otherwise Tag becomes the branch
    ''' CODSUCURSAL, or 0 when the number does not exist.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then Exit Sub
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. A missing file makes Load throw.
    ''' A missing configuration or Usuario element, or an add entry without key or value, ends in a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub Configuraciones()
        'carga las dimenciones de la pantalla
        Dim objFile As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String
        aPath = objFile.Location
        Dim Carpeta As String
        Carpeta = aPath 'Pongo el path en Carpeta
        Carpeta = System.IO.Path.GetDirectoryName(aPath) 'De Carpeta saco la ruta solamente (para eliminar el último backslash)
        Dim f As New IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim myXmlDoc As New System.Xml.XmlDocument
        myXmlDoc.Load(f.FullName)
        ' Only "add" children of configuration/Usuario are examined; other nodes are ignored.
        For Each _Caja As System.Xml.XmlNode In myXmlDoc("configuration")("Usuario")
            If _Caja.Name = "add" Then
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderia" Then
                    ' A value of "1" maximizes the window, and any other value restores normal
                    ' size.
                    If _Caja.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor1" Then
                    TopLeftColor.Color = Color.FromName(_Caja.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor2" Then
                    BottomRightColor.Color = Color.FromName(_Caja.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the same settings file and overwrites only entries that already exist; missing keys
    ''' are not added. The whole document is then saved back.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objFile As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String
        aPath = objFile.Location
        Dim Carpeta As String
        Carpeta = aPath 'Pongo el path en Carpeta
        Carpeta = System.IO.Path.GetDirectoryName(aPath) 'De Carpeta saco la ruta solamente (para eliminar el último backslash)
        Dim f As New IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim myXmlDoc As New XmlDocument
        myXmlDoc.Load(f.FullName)
        For Each _Caja As XmlNode In myXmlDoc.Item("configuration").Item("Usuario")
            If _Caja.Name = "add" Then
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderia" Then
                    ' Stores "1" for a maximized window and "0" otherwise, the same encoding that
                    ' Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        _Caja.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        _Caja.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor1" Then
                    _Caja.Attributes.GetNamedItem("value").Value = Color1
                End If
                If _Caja.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaColor2" Then
                    _Caja.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        myXmlDoc.Save(f.FullName)

    End Sub

    ''' <summary>
    ''' While saving is enabled, scrolling the grid moves focus to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub


    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub

    ''' <summary>
    ''' txtFocus.Text acts as a command flag. "linea" is replaced by "agregarNuevoDetalle()" before
    ''' the next test, so one focus event runs agregarDetalle and then agregarNuevoDetalle.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TxtMoneda2.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TxtMoneda2.Focus()
        End If
        ' "nolimpiar" only returns focus to TxtMoneda2 without adding a line.
        If txtFocus.Text = "nolimpiar" Then
            TxtMoneda2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Searches detEntrega for the typed code, and the first match wins. Linea is 1-based: a match
    ''' at row index 2 gives Linea 3.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            ' EstadoDetalle 2 is set before the search, so it stays set even when the code is not
            ' found.
            EstadoDetalle = 2 'Soy de cargar 
            Dim x, y As Integer
            y = 0
            For x = 1 To detEntrega.Rows.Count
                If detEntrega.Rows(x - 1)("codigo") = TextBox9.Text Then
                    y = 1
                    Linea = x
                    Exit For
                End If
            Next
            If y = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            Else
                CargarLinea()
            End If
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38
                TextBox4.Focus()
            Case 40
                ' Down moves to the save button only when the box is checked; otherwise focus
                ' stays put.
                If CheckBox1.Checked Then
                    cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Uses the same character filter as TextBox17, but Enter moves to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        Dim nums As Object
        nums = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(nums, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
            If intKeyAscii = 42 Then
                intKeyAscii = 0
                ' NUMSUCURSAL is passed here as the dialog's key column. Both lookups below filter
                ' on NUMSUCURSAL with the returned value, and Tag receives the matching
                ' CODSUCURSAL.
                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", campo_clave_tablas, EmpCodigo)
                TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", campo_clave_tablas, EmpCodigo)
            End If
        End If
        If (intKeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Computes the report parent folder the same way Impfactura does.
    ''' </summary>
    Public Sub InformeEntregas()
        Dim carpPadre As String
        Dim inf As New Funcion.Sistema
        Dim i As New SentInformes.Informes
        Dim e As New VerInformes
        Dim carp As String = inf.AppPath(False)
        carpPadre = carp
        Try
            ' A path shorter than three characters makes Substring throw, and the Try has no Catch
            ' to stop it reaching the caller.
            Dim umlt As String = carp.ToString.Substring(carp.Length - 3, 3)
            If umlt = "bin" Then
                carpPadre = carp.ToString.Substring(0, carp.Length - 4)
            End If
        Finally
        End Try
    End Sub
End Class
End Namespace
