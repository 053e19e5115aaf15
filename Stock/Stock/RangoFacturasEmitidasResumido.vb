' Collects the filters for a summarized report of issued invoices: a branch range, an
' invoice-number range, a voucher-type range, a movement date range, the currency and its exchange
' rate. On load it styles the child controls, resets the fields, sets the captions, restores the
' window state and gradient colours from ElriVo.xml, and fills in the prioritized currency with
' its rate for the "to" date. On closing it writes the window state and colours back to the same
' file. Each field moves focus with Up/Down and Enter, and '*' opens a lookup dialog whose chosen
' key arrives through the shared campo_clave_tablas. ArmarCondicion turns the fields into two SQL
' filter fragments, one on sale dates and one on return dates.
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class RangoFacturasEmitidasResumido

    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Helper used for description lookups, invoice checks, currency data and filter building
    ''' throughout the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim decimales As Integer
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or to CANDECIMALESIMPORTE, depending on the DECIMALES column of
    ''' the selected currency.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Rebuilt from empty on every ArmarCondicion call, so text from an earlier call never carries
    ''' over into the next one.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesDEV As String = ""
    ''' <summary>
    ''' A String that receives the key picked in buscar_tabla. It is reset to 0 before each dialog
    ''' opens, so callers compare it with 0 to tell a cancelled lookup from a real pick.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Holds the colour name last reported by ColorChanged; the closing handler writes it under the
    ''' Color1 key.
    ''' </summary>
    Dim Color1 As String 'Color para upper left de fondo
    Dim Color2 As String 'Color para lower right de fondo
#Region " COLOR DE FONDO "

    ''' <summary>
    ''' Refresh repaints the form through OnPaintBackground with the new gradient. The colour names
    ''' are stored so the closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh() ' Need to do this
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. A zero-size client area, as when the window is minimized,
    ''' makes the brush constructor throw. The empty Catch then skips painting, gb stays Nothing,
    ''' and the Finally block disposes nothing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gb As System.Drawing.Brush
        Try
            gb = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, Me.ClientRectangle)
        Catch
        Finally
            If Not gb Is Nothing Then
                gb.Dispose()
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads the window state and background colours from ElriVo.xml beside the executing
    ''' assembly. The file must exist and contain configuration/Usuario. Only "add" elements are
    ''' read, and each one must carry a key attribute.
    ''' </summary>
    Sub Configuraciones()
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Cargamos la localización del ensamblado   
        Dim mipath As String = miAssembly.Location
        ' Cargamos la ruta de la ejecución (tomar de preferencia esta)   
        Dim ruta As String = mipath
        ' Drops the file name from the assembly path, so ElriVo.xml is looked for in the same
        ' folder as the running assembly.
        ruta = Path.GetDirectoryName(mipath)

        '--- Creamos un objeto para el archivo, en modo lectura    
        Dim mifileinfo As New FileInfo(ruta + "\ElriVo.xml")
        '--- Leemos el archivo de configuración    
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(mifileinfo.FullName)
        Dim nodoRaiz As XmlNode = xmldoc("configuration")("Usuario")
        Dim nodoCfg As XmlNode

        ' Enumerates every child node of Usuario, comments included. The Select Case keeps only
        ' elements named "add".
        For Each nodoCfg In nodoRaiz
            Select Case nodoCfg.Name
                Case "add"
                    'Maximizar forma
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumido" Then
                        If nodoCfg.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    End If
                    'Colocar color al formulario.
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor1" Then
                        TopLeftColor.Color = System.Drawing.Color.FromName(nodoCfg.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor2" Then
                        BottomRightColor.Color = System.Drawing.Color.FromName(nodoCfg.Attributes.GetNamedItem("value").Value.ToString)
                    End If

            End Select
        Next

    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl; controls nested inside a GroupBox or panel are
    ''' not reached. Each child gets Salir on its KeyPress, so Escape closes the form from any of
    ''' them. Font size and fore colour are chosen by the exact runtime class name, so a subclass
    ''' with a different name matches none of the branches.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Crear_Objeto As New Funcion.Funcion
        Dim Tam1 As Single
        Dim Tam2 As Single
        Dim Tam3 As Single
        Dim Tam4 As Single
        ' Adds a quarter point to each global size. For example, TAMANO1 = 8 gives 8.25 pt, the
        ' usual designer size for Microsoft Sans Serif.
        Tam1 = TAMANO1 + 0.25 'Para campos de texto
        Tam2 = TAMANO2 + 0.25 'Para labels
        Tam3 = TAMANO3 + 0.25 ' Botones
        Tam4 = TAMANO4 + 0.25 ' Checkbox y radiobutton

        For Each ctl As Control In elControl.Controls
            ' Load calls this method once. A second call would attach Salir a second time to each
            ' control.
            AddHandler ctl.KeyPress, AddressOf Salir

            ' para el resto de controles cuyo tipo sea TextBox, RadioButton o ComboBox
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or
               ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Or
               ctl.GetType.Name = "CheckedListBox" Or ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' CType to Byte throws OverflowException if a component value falls outside 0–255.
                ctl.ForeColor = System.Drawing.Color.FromArgb(
               CInt(CType(Crear_Objeto.ColorRed(CONCOLOR1), Byte)),
               CInt(CType(Crear_Objeto.ColorGreen(CONCOLOR1), Byte)),
               CInt(CType(Crear_Objeto.ColorBlue(CONCOLOR1), Byte)))
            End If

            ' para el resto de controles cuyo tipo sea Label y GroupBox
            If ctl.GetType.Name = "Label" Or
               ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(
                CInt(CType(Crear_Objeto.ColorRed(CONCOLOR2), Byte)),
                CInt(CType(Crear_Objeto.ColorGreen(CONCOLOR2), Byte)),
                CInt(CType(Crear_Objeto.ColorBlue(CONCOLOR2), Byte)))
            End If

            ' para el resto de controles cuyo tipo sea CheckBox
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(
               CInt(CType(Crear_Objeto.ColorRed(CONCOLOR4), Byte)),
               CInt(CType(Crear_Objeto.ColorGreen(CONCOLOR4), Byte)),
               CInt(CType(Crear_Objeto.ColorBlue(CONCOLOR4), Byte)))
            End If

            ' para el resto de controles cuyo tipo sea Button
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(
                CInt(CType(Crear_Objeto.ColorRed(CONCOLOR3), Byte)),
                CInt(CType(Crear_Objeto.ColorGreen(CONCOLOR3), Byte)),
                CInt(CType(Crear_Objeto.ColorBlue(CONCOLOR3), Byte)))
            End If

        Next
    End Sub
    Private Sub Salir(ByVal sender As Object,
                ByVal e As KeyPressEventArgs)

        ' Character code 27 is Escape. Closing the form raises the Closing handler, which saves
        ' the window settings.
        Dim kcode As Short = Asc(e.KeyChar)

        If kcode = 27 Then Me.Close()
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" counts as "nothing to show". TextBox7_Validated passes a helper result
        ' straight in and depends on this.
        If mensaje_desplegar = "0" Then
        Else
            ' Configures the WinPopup1 control with the title, the text and the auto-hide and fade
            ' settings.
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub
    ''' <summary>
    ''' Empties every entry field and description label, then restores the defaults: item 2 of
    ''' CheckedListBox2, the single sort option and today's date in both date fields.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""

        ' Item index 2 must exist, otherwise SetItemChecked throws ArgumentOutOfRangeException.
        CheckedListBox2.SetItemChecked(2, True)
        ' Setting SelectedIndex raises CheckedListBox2_SelectedIndexChanged, which unchecks the
        ' other items and leaves item 2 as the only checked one.
        CheckedListBox2.SelectedIndex = 2
        ComboBox1.Text = ""
        ' The items are cleared before cargarcombobox1 adds its option, so calling Limpiar again
        ' never duplicates it.
        ComboBox1.Items.Clear()

        cargarcombobox1()

        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()

    End Sub
    Sub ArmarCondicion()

        condiciones = ""
        condicionesDEV = ""

        ' Each pair is a (from, to) range: branch in TextBox1–TextBox10, invoice number in
        ' TextBox9–TextBox2, and voucher type in TextBox5–TextBox6.
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "V.NUMVENTA", TextBox9, TextBox2, 10, 0)
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TC.NUMTIPOCOMPRO", TextBox5, TextBox6, 10, 0)

        ' Both dates filled gives BETWEEN, only "from" gives >=, only "to" gives <=, and both
        ' empty adds no date clause. Example: from "d1" with an empty "to" appends " AND
        ' V.FECHAVENTA >= CAST('d1'AS DATETIME) ". Doubling each quote keeps a typed quote inside
        ' the SQL literal. The server's date-format setting decides how the dd/MM/yyyy text is
        ' read.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND V.FECHAVENTA BETWEEN CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + " AND V.FECHAVENTA >= CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + " AND V.FECHAVENTA <= CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If

        '***** Condiciones con devoluciones
        condicionesDEV = sentFuncion.armar_condiciones_informe(condicionesDEV, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condicionesDEV = condicionesDEV + " AND V.FECHADEVOLUCION BETWEEN CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condicionesDEV = condicionesDEV + " AND V.FECHADEVOLUCION >= CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condicionesDEV = condicionesDEV + " AND V.FECHADEVOLUCION <= CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Makes two separate decisions. The rate field's decimal places follow the company's
    ''' main-currency flag from DecimalPrincipal. canDecimales follows the DECIMALES column of the
    ''' currency whose NUMMONEDA is in TextBox7.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' A result of "0", whether it means zero decimals or no match, gives 0. Any other value
        ' gives CANDECIMALESIMPORTE rather than the stored number; for example, DECIMALES 3 with
        ' CANDECIMALESIMPORTE 2 gives 2.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub
    ''' <summary>
    ''' Sets the captions and the tooltip.
    ''' </summary>
    Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"
        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"
        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"
        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"
        Label7.Text = "Moneda"
        Label8.Text = "Cotización"
        CheckBox1.Text = "Orden Descendente"

        ' This needs at least one item in ComboBox1, which cargarcombobox1 supplies through
        ' Limpiar. That is why Load calls Limpiar before Texto.
        ComboBox1.SelectedIndex = 0

        cmdMostrar.Text = "&Mostrar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")

    End Sub

    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy with a literal slash, whatever the culture. For example,
    ''' day 5 of month 7 gives "05/07/" followed by the four-digit year. The result uses only digits
    ''' and slashes, which the date fields' key filter accepts.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format$(Now, "dd")
        fecha = fecha + "/" + Format$(Now, "MM")
        fecha = fecha + "/" + Format$(Now, "yyyy")
        funFecha = fecha
    End Function

    ''' <summary>
    ''' The order of calls matters. Limpiar fills the combo before Texto selects from it. The first
    ''' DecimalMoneda runs while TextBox7 is still empty, and MonedaPredeterminada runs it again
    ''' once the default currency is in place.
    ''' </summary>
    Private Sub RangoFacturasEmitidasResumido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        DecimalMoneda()
        MonedaPredeterminada()
        cmdMostrar.Focus()
    End Sub


    ''' <summary>
    ''' Passes the search parameters to BuscarCodigo through the globals CodigoBus, DescripcionBus,
    ''' NumCodigoBus and NombretablaBus, set before ShowDialog. Only an OK result copies CodBuscar;
    ''' otherwise campo_clave_tablas stays at 0.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim frm As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        frm.Text = nombre_tabla
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The cast throws if ResultadoBusqueda is not a parametros instance.
            campo_clave_tablas = CType(frm.ResultadoBusqueda, parametros).CodBuscar
        End If
        ' ShowDialog does not dispose a modal form, so the form is disposed here after its result
        ' has been read.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only existing "add" entries are
    ''' updated, and a missing key is never created.
    ''' </summary>
    Private Sub RangoFacturasEmitidasResumido_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Cargamos la localización del ensamblado   
        Dim mipath As String = miAssembly.Location
        ' Cargamos la ruta de la ejecución (tomar de preferencia esta)   
        Dim ruta As String = mipath
        ' Resolves the same file path as Configuraciones, so the values read at load and the
        ' values saved here share one file.
        ruta = Path.GetDirectoryName(mipath)

        '--- Creamos un objeto para el archivo, en modo lectura    
        Dim mifileinfo As New FileInfo(ruta + "\ElriVo.xml")
        '--- Leemos el archivo de configuración    
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(mifileinfo.FullName)
        Dim nodoRaiz As XmlNode = xmldoc("configuration")("Usuario")
        Dim nodoCfg As XmlNode

        For Each nodoCfg In nodoRaiz
            Select Case nodoCfg.Name
                Case "add"
                    'Maximizar forma
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumido" Then
                        ' Only Maximized writes "1". A minimized window is saved as "0", so the
                        ' next load opens it Normal.
                        If Me.WindowState = FormWindowState.Maximized Then
                            nodoCfg.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            nodoCfg.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If
                    'Colocar color al formulario.
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor1" Then
                        nodoCfg.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If nodoCfg.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor2" Then
                        nodoCfg.Attributes.GetNamedItem("value").Value = Color2
                    End If
            End Select
        Next
        ' Overwrites ElriVo.xml in place. This runs on every close, including the Escape close
        ' through Salir.
        xmldoc.Save(mifileinfo.FullName)

    End Sub

#Region " KEY DOWN "

    ''' <summary>
    ''' The Down key runs through one loop: from date, to date, branch from, branch to, invoice
    ''' from, invoice to, voucher from, voucher to, currency, rate, and back to the from date. The
    ''' Up key runs the same loop in reverse. Enter follows a different path: it leaves the to date
    ''' for ComboBox1 and then cmdMostrar.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first date wraps around to the rate field, closing the loop.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate field returns to the from date.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

#End Region

#Region "METODOS KEY PRESS Precioss"
    ''' <summary>
    ''' '*' (code 42) opens a VENTAS lookup. It shows each sale date with CONVERT style 103, which
    ''' is dd/mm/yyyy. The chosen key goes to DsRecorrerTabla, and the field's Text is bound to the
    ''' NUMCODIGO column of the returned table.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox2.Focus()
        End If
        If kcode = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)")
            ' Any earlier binding is removed first. A second Text binding on the same control
            ' would throw ArgumentException.
            TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' After a cancelled lookup, the key passed here is still the 0 that buscar_tabla set.
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            ' Handled keeps the '*' out of the field. The binding stays attached afterwards.
            e.Handled = True
        End If
        ' Asc gives 0 only for a NUL character. kcode is not reset in this handler, so this branch
        ' only suppresses a NUL keystroke.
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox9.Focus()
        End If
        If kcode = 42 Then
            ' Setting kcode to 0 routes the keystroke to the Handled assignment at the end, so the
            ' '*' is never typed into the field.
            kcode = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' A cancelled lookup clears the tag, the text and the description. A pick stores the
            ' CODSUCURSAL key in Tag, shows NUMSUCURSAL in the field and DESSUCURSAL in Label19,
            ' and blanks a "0" description.
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label19.Text = "0" Then
                    Label19.Text = ""
                End If
            End If
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same branch lookup as TextBox10, for the "from" branch, with its description in Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox10.Focus()
        End If
        If kcode = 42 Then
            kcode = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label18.Text = ""
            Else
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label18.Text = "0" Then
                    Label18.Text = ""
                End If
            End If
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same invoice lookup as TextBox9, for the "to" invoice number.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox5.Focus()
        End If
        If kcode = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        ' Allows digits, the slash, Backspace, Enter and '*'. Any other character makes InStr
        ' return 0; kcode is then zeroed and the key is swallowed at the end.
        Dim caracteres_validos = "0123456789/" & vbBack & vbCr & "*"
        If InStr(caracteres_validos, Chr(kcode)) = 0 Then
            kcode = 0
        Else
            ' A digit appends a slash when the text is 2 or 5
            ' characters long; Enter and '*' do not. Typing 1, 2, 3 gives "12/3". The slash
            ' always goes at the end, wherever the caret is.
            If kcode >= 48 And kcode <= 57 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If kcode = 13 Then
                TextBox4.Focus()
            End If
            ' '*' replaces the whole text with today's date and shows a popup. Handled keeps the
            ' '*' itself out of the text.
            If kcode = 42 Then
                TextBox3.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter and slash insertion as TextBox3. Enter here moves on to ComboBox1 instead of the
    ''' next field in the Up/Down loop.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        Dim caracteres_validos = "0123456789/" & vbBack & vbCr & "*"
        If InStr(caracteres_validos, Chr(kcode)) = 0 Then
            kcode = 0
        Else
            If kcode >= 48 And kcode <= 57 And (TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5) Then
                TextBox4.AppendText("/")
            End If
            If kcode = 13 Then
                ComboBox1.Focus()
            End If
            If kcode = 42 Then
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If

        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Voucher-type lookup for the "from" bound: Tag keeps CODCOMPROBANTE, the field shows
    ''' NUMTIPOCOMPRO and Label13 shows DESCOMPROBANTE. A cancelled lookup clears all three.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox6.Focus()
        End If
        If kcode = 42 Then
            kcode = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label13.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then
                    Label13.Text = ""
                End If
            End If
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same voucher-type lookup for the "to" bound, with its description in Label14.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox7.Focus()
        End If
        If kcode = 42 Then
            kcode = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label14.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TxtMoneda1.Focus()
        End If
        ' Currency lookup through the Buscar dialog, loaded with MONEDA rows for EmpCodigo. Unlike
        ' the other lookups, a cancelled dialog leaves the current currency as it is. Decimals and
        ' rate are not recomputed here; that happens in TextBox7_Validated when focus leaves the
        ' field.
        If kcode = 42 Then
            Dim campos As String = "RTRIM(DESMONEDA)"
            Dim clausulas As String = "CODEMPRESA = "
            Dim frm As New Buscar
            Dim sent As New Funcion.Funcion
            frm.Text = "Moneda"
            frm.Cargar_Datos(sent.Buscar_Tabla("CODMONEDA", "NUMMONEDA", campos, "MONEDA", clausulas, EmpCodigo, 1))
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim parametros As parametros
                parametros = frm.ResultadoBusqueda
                TextBox7.Tag = parametros.CodBuscar
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
            End If
            frm.Dispose()
            e.Handled = True
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate field only handles Enter navigation here; this handler does no character filtering.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            TextBox3.Focus()
        End If
        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim kcode As Short = Asc(e.KeyChar)
        If kcode = 13 Then
            cmdMostrar.Focus()
        End If

        If kcode = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Cargar controles dependientes"

    ''' <summary>
    ''' Each binding copies the value from the first row into the control at once. Clearing the
    ''' bindings right after keeps the copied Text and Tag but detaches the controls from the
    ''' DataSet. If the set lacks the table or the columns, Add throws, the Catch swallows it, and
    ''' the Finally block reports a missing default currency whenever TextBox7 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            ' Decimals and rate are recomputed only after Tag holds the new CODMONEDA, because
            ' MonedaCotizacion looks the rate up by that key.
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same bind, copy and clear step to read Cotizacion1Venta for the currency key in
    ''' TextBox7.Tag on the "to" date in TextBox4. The rate therefore belongs to the end of the
    ''' range. Any failure blanks the field, and an empty field produces a message naming that date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, TextBox4.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the description by the typed NUMSUCURSAL, not by the key. Tag is not touched here,
    ''' and a "0" result blanks the label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Trim.Length > 0 Then
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
        Else
            Label18.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox10.Text, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
        Else
            Label19.Text = ""
        End If
        ' Both texts numeric: compares their Val values as doubles, so "9" against "10" raises no
        ' message. Otherwise it compares them as strings, where "B" against "A" raises the
        ' message. Either way focus goes back to the "from" branch.
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text) = True Then
                If CDbl(Val(TextBox1.Text)) > CDbl(Val(TextBox10.Text)) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            Else
                If TextBox1.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            ' Only warns when no sale has that NUMVENTA. The typed value is kept and focus does
            ' not move.
            If sentFuncion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo) = False Then
                Mensaje("No exite esa factura")
            Else

            End If
        Else

        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim.Length > 0 Then
            ' Same existence check for the "from" invoice number.
            If sentFuncion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox9.Text, EmpCodigo) = False Then
                Mensaje("No existe esa factura")
            Else

            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' An invalid date gets the IsDate message. CDate then throws in the second block, which shows
    ''' the misspelt-date message.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            If Not IsDate(TextBox3.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox3.Focus()
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 Then
            Try
                ' Assigning the Date back to the String rewrites the text in the current culture's
                ' short-date form.
                TextBox3.Text = CDate(TextBox3.Text)
                If TextBox4.Text.Trim.Length <> 0 Then
                    ' The order check runs from both date fields, so whichever one is left last
                    ' raises the warning and takes focus back.
                    If (CDate(TextBox4.Text)) < CDate(TextBox3.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox3.Focus()
            Finally
            End Try
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
        If TextBox4.Text.Trim.Length <> 0 Then
            Try
                ' Rewrites the text in short-date form, as TextBox3_Validated does. Then it checks
                ' that the "from" date does not fall after this one.
                TextBox4.Text = CDate(TextBox4.Text)
                If TextBox3.Text.Trim.Length <> 0 Then
                    If (CDate(TextBox3.Text)) > CDate(TextBox4.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox4.Focus()
            End Try
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            ' Resolves the voucher-type description from the typed NUMTIPOCOMPRO. A "0" result, or
            ' an empty field, blanks Label13.
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            If Label13.Text = "0" Then
                Label13.Text = ""
            End If
        Else
            Label13.Text = ""
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            ' Same description lookup for the "to" voucher type, into Label14.
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox6.Text, EmpCodigo)
            If Label14.Text = "0" Then
                Label14.Text = ""
            End If
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        ' The helper's result goes straight to Mensaje, so a "0" result shows nothing.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        ' A filled currency recomputes decimals and the rate. An empty one falls back to the
        ' default currency, which reruns both steps. The rate lookup reads TextBox7.Tag, which
        ' this handler does not set itself.
        If TextBox7.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
        'ESTE SOLAMENTE SELECCIONA UNO
        Dim index As Integer
        Dim i As Integer
        ' Makes the list behave like single choice: every item is unchecked, then only the
        ' selected one is checked again.
        index = CheckedListBox2.SelectedIndex
        For i = 0 To CheckedListBox2.Items.Count - 1
            CheckedListBox2.SetItemChecked(i, False)
        Next
        CheckedListBox2.SetItemChecked(index, True)
    End Sub
#End Region

    ''' <summary>
    ''' Adds the single sort option and selects it. It depends on Limpiar clearing the items first.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Text = ""
        ComboBox1.Items.Add("Orden por Nombre Cliente")
        ComboBox1.Sorted = True
        ComboBox1.SelectedIndex = 0
    End Sub
    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

End Class
End Namespace
