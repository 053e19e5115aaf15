' Drives a form that collects sales report criteria by client: branch, movement-date, currency and
' client ranges, plus a report currency and its exchange rate. Pressing cmdMostrar runs
' Validaciones, turns the criteria into SQL filter text and a date span held in fields, and then
' calls EstadisticoVentasImporte. Lookup boxes open a search dialog on an asterisk, keep the
' chosen key in campo_clave_tablas and rebind the box to that record's number. Load styles the
' controls, sets captions, clears the criteria (which loads the default currency and its rate) and
' restores window state and gradient colors from ElriVo.xml; Closing writes them back.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports SentInformes

Namespace stock
Partial Public Class RangoEstadisticoClientesImporte
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    ''' <summary>
    ''' Same filter for returns, but with the date range applied to V.FECHAdevolucion instead of
    ''' V.FECHAVENTA.
    ''' </summary>
    Dim condicionesdevolucion As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    ''' <summary>
    ''' Decimal count for the report currency, set by DecimalMoneda: 0 when the currency's DECIMALES
    ''' column reads "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    Dim costo As Long = 0
    ''' <summary>
    ''' Key picked in the last search dialog; buscar and buscar_tabla reset it to 0 first, so it is
    ''' still 0 when the dialog is cancelled.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    ''' <summary>
    ''' Only prefixes until MesesAfectados overwrites both with full dates, which happens before the
    ''' report is called.
    ''' </summary>
    Dim fechadesde As String = "01/01/"
    Dim fechahasta As String = "31/12/"
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Names of the gradient colors as last changed by the user; the Closing handler writes them
    ''' into the configuration file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints the gradient and records both color names so the Closing handler can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background. Errors while painting are ignored, and Finally disposes the
    ''' brush whether or not FillRectangle succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oBrush As Drawing.Brush = Nothing
        Try
            oBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            If oBrush IsNot Nothing Then oBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Repaints on resize because the gradient is computed from ClientRectangle and must be
    ''' stretched again to the new size.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and scans the children of
    ''' configuration/Usuario, matching &lt;add&gt; elements by their key attribute. The
    ''' RangoEstadisticoVentasImporte value "1" maximizes the window and any other value restores
    ''' it, while the two Color keys set the pickers through Color.FromName. Doc.Load throws if the
    ''' file is missing, and an &lt;add&gt; without a key or value attribute throws on
    ''' GetNamedItem(...).Value.
    ''' </summary>
    Sub Configuraciones()
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim b As String = a.Location
        Dim c As String = b
        c = Path.GetDirectoryName(b)
        ' The path comes from the assembly location, not the working directory, so the file must
        ' sit beside the executable.
        Dim info1 As New System.IO.FileInfo(c & "\ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()

        Doc.Load(info1.FullName)
        Dim node As XmlNode

        ' The indexers throw if either element is missing; the Name test keeps comments and other
        ' elements out of the key matching.
        For Each node In Doc("configuration")("Usuario")

            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporte" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor1" Then TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor2" Then BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the same three &lt;add&gt; values in place, "1" for
    ''' maximized and "0" otherwise plus the stored color names, then saves the file over itself.
    ''' Keys absent from the file are not created, so only entries already present are persisted.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim b As String = a.Location
        Dim c As String = b
        c = Path.GetDirectoryName(b)
        Dim info1 As New System.IO.FileInfo(c & "\ElriVo.xml")
        Dim Doc As XmlDocument = New XmlDocument()

        Doc.Load(info1.FullName)
        Dim node As XmlNode

        For Each node In Doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporte" Then
                    If WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor1" Then node.Attributes.GetNamedItem("value").Value = Color1
                If node.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor2" Then node.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next

        ' The file is saved even when no key matched, which leaves its content unchanged.
        Doc.Save(info1.FullName)

    End Sub
    ''' <summary>
    ''' Applies the shared font sizes and colors to the controls of elControl, picking the style by
    ''' the exact runtime type name, and hooks Salir to every child so Escape closes the form. Only
    ''' direct children are visited, because nothing here recurses into containers: controls inside
    ''' a GroupBox keep their own styling and get no Escape handler. A subclass with a different
    ''' type name matches no branch.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim oFuncion As New Funcion.Funcion
        ' Each size is the shared setting plus a quarter point; tam1 goes to input controls and
        ' check boxes, tam2 to labels and group boxes, and tam3 to buttons.
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25

        For Each oControl As System.Windows.Forms.Control In elControl.Controls
            AddHandler oControl.KeyPress, AddressOf Salir
            If oControl.GetType().Name = "TextBox" Or oControl.GetType().Name = "RadioButton" Or oControl.GetType().Name = "TxtConta" Or oControl.GetType().Name = "ComboBox" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The stored color setting is split into red, green and blue by the Funcion
                ' helpers and rebuilt with FromArgb, which gives a fully opaque color.
                oControl.ForeColor = System.Drawing.Color.FromArgb(oFuncion.ColorRed(CONCOLOR1), oFuncion.ColorGreen(CONCOLOR1), oFuncion.ColorBlue(CONCOLOR1))
            End If
            If oControl.GetType().Name = "Label" Or oControl.GetType().Name = "GroupBox" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = System.Drawing.Color.FromArgb(oFuncion.ColorRed(CONCOLOR2), oFuncion.ColorGreen(CONCOLOR2), oFuncion.ColorBlue(CONCOLOR2))
            End If
            If oControl.GetType().Name = "CheckBox" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = System.Drawing.Color.FromArgb(oFuncion.ColorRed(CONCOLOR4), oFuncion.ColorGreen(CONCOLOR4), oFuncion.ColorBlue(CONCOLOR4))
            End If
            If oControl.GetType().Name = "Button" Then
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = System.Drawing.Color.FromArgb(oFuncion.ColorRed(CONCOLOR3), oFuncion.ColorGreen(CONCOLOR3), oFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when the key pressed is Escape (ASCII 27); it is attached to each direct
    ''' child by AsignarEventos.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    'PROCEDIMIENTO PARA DESPLEGAR MENSAJES
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means there is nothing to report, so the results of the sentFuncion checks
        ' can be passed straight in and only real messages appear. Otherwise the popup is set to
        ' show itself and fade out on its own.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion and description label, then reloads the default report currency.
    ''' TextBox16 is first set to today and then overwritten with 31/12 of the current year. The
    ''' second value must be in place before MonedaPredeterminada runs, because MonedaCotizacion
    ''' uses it as the date for the exchange-rate lookup.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = Now.ToShortDateString
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label33.Text = ""
        Label32.Text = ""
        Label28.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        TextBox16.Text = "31/12/" & Now.Year.ToString
        ' Decimals go back to the default here; DecimalMoneda, reached through
        ' MonedaPredeterminada, may then drop them to 0.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips; the &amp; in a button caption marks its Alt access key.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label8.Text = "Desde Fecha Mov."
        Label39.Text = "Hasta Fecha Mov."
        Label31.Text = "Desde Moneda"
        Label16.Text = "Hasta Moneda"
        Label29.Text = "Moneda Informe"
        Label30.Text = "Cotizacion"
        Label9.Text = "Desde Cliente"
        Label3.Text = "Hasta Cliente"
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Order matters: styling runs before captions and clearing, and Configuraciones runs last so
    ''' the saved window state and colors replace the designer defaults.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        texto()
        Limpiar()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Opens the Buscar dialog loaded with the rows Funcion.Buscar returns for the table, and
    ''' leaves the chosen record's key in campo_clave_tablas. ordenbusqueda is passed unchanged to
    ''' Funcion.Buscar; callers here pass 0 for branches and 1 or 2 for currencies. The dialog is
    ''' disposed after its result is read.
    ''' </summary>
    Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        'FUNCION QUE ME PERMITE CARGAR EN EL CONTROL DATAGRID LOS REGISTROS A BUSCAR
        Dim oLista As New Buscar
        Dim oFunciones As New Funcion.Funcion
        campo_clave_tablas = 0
        oLista.Text = nombre_tabla
        oLista.Cargar_Datos((oFunciones.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, EmpCodigo, ordenbusqueda)))
        oLista.ShowDialog()
        If oLista.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametro As parametros = oLista.ResultadoBusqueda
            campo_clave_tablas = parametro.CodBuscar
        End If
        oLista.Dispose()
    End Sub
    ''' <summary>
    ''' Used for the client search. Instead of loading rows into the dialog, it stores the table and
    ''' column names in the shared CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus values
    ''' before showing BuscarCodigo. It takes the key back the same way buscar does.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        'FUNCION QUE ME PERMITE CARGAR EN EL CONTROL DATAGRID LOS REGISTROS A BUSCAR
        Dim oLista As New BuscarCodigo
        Dim oFunciones As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        oLista.Text = nombre_tabla
        oLista.ShowDialog()
        If oLista.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametro As parametros = oLista.ResultadoBusqueda
            campo_clave_tablas = parametro.CodBuscar
        End If
        oLista.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox2. An asterisk opens the branch search; the box is then bound to the
    ''' NUMCODIGO column that DsRecorrerTabla returns for the chosen key, and Label6 gets the
    ''' description, with a "0" result shown as blank. Existing bindings are cleared first because
    ''' WinForms refuses a second binding on the same Text property, and Handled keeps the asterisk
    ''' itself out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
        If KeyAscii = 13 Then TextBox2.Focus()
        'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
            TextBox1.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label6.Text = "0" Then Label6.Text = ""
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same as TextBox1_KeyPress for the upper branch bound, with Label7 for the description; Enter
    ''' moves on to the start date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
        If KeyAscii = 13 Then TextBox15.Focus()
        'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
            TextBox2.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label7.Text = "0" Then Label7.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Accepts only a slash, digits, an asterisk, Backspace, Enter and a space; any other key sets
    ''' KeyAscii to 0 and is swallowed. A digit typed when the text is 2 or 5 characters long gets a
    ''' slash appended first, so typing 1, 5, 0, 3 gives 15/03. An asterisk fills in today's date
    ''' and is itself discarded.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object = "/0123456789*" & Microsoft.VisualBasic.vbBack & Microsoft.VisualBasic.vbCr & " "
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then TextBox15.AppendText("/")
            If KeyAscii = 13 Then TextBox16.Focus()
            If KeyAscii = 42 Then
                TextBox15.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same date mask as TextBox15 for the end date; Enter moves to the lower currency bound.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object = "/0123456789*" & Microsoft.VisualBasic.vbBack & Microsoft.VisualBasic.vbCr & " "
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then TextBox16.AppendText("/")
            If KeyAscii = 13 Then TextBox18.Focus()
            If KeyAscii = 42 Then
                TextBox16.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If


        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower currency bound: an asterisk runs the MONEDA search with ordenbusqueda 2, binds the box
    ''' to the chosen record's number and shows its description in Label33.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
        If KeyAscii = 13 Then TextBox19.Focus()
        'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 2)
            TextBox18.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then Label33.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper currency bound, same flow as TextBox18 with Label32; Enter moves to the report
    ''' currency.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
        If KeyAscii = 13 Then TextBox17.Focus()
        'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 2)
            TextBox19.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then Label32.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Report currency box. Allowed keys are letters including accented vowels and ñ, digits, /
    ''' &amp; # @, space, Backspace, Enter and the asterisk. An asterisk is discarded and opens the
    ''' currency search, and only when a record is chosen is its key stored in Tag and its number
    ''' and description looked up; MonedaCotizacion later reads the key from Tag. Text is set
    ''' directly here rather than through a binding.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Microsoft.VisualBasic.vbBack & Microsoft.VisualBasic.vbCr & " " & "*"
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
            If KeyAscii = 13 Then TxtMoneda1.Focus()
            'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
            If KeyAscii = 42 Then
                KeyAscii = 0
                campo_clave_tablas = 0
                buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If campo_clave_tablas <> 0 Then
                    TextBox17.Tag = campo_clave_tablas
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                    Label28.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                End If
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to the first client bound; other keys are left to the currency control.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Down walks the criteria in a ring: TextBox1, TextBox2, TextBox15, TextBox16, TextBox18,
    ''' TextBox19, TextBox17, TxtMoneda1, TextBox6, TextBox5 and back to TextBox1. Up retraces that
    ''' order, except that Up from TextBox1 goes to TxtMoneda1. Enter follows the same order but
    ''' ends on cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        'ACA LLAMO A LA FUNCION LIMPIAR
        Limpiar()
    End Sub
    ''' <summary>
    ''' Runs only when Validaciones passes. ArmarCondicion and MesesAfectados then refresh the
    ''' filter strings and the date span held in fields, so those fields hold the current criteria
    ''' when EstadisticoVentasImporte is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoVentasImporte()
        End If
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesdevolucion = ""
        If CheckBox3.Checked = False Then
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "M.NUMMONEDA", TextBox18, TextBox19, 10, 0)
            condicionesdevolucion = condiciones
            If (TextBox15.TextLength > 0 And TextBox16.TextLength > 0) Then
                ' Dates go in as text and are converted by CAST on the server; Validaciones has
                ' already rewritten them through CDate.
                condiciones = condiciones & "  AND V.FECHAVENTA BETWEEN CAST('" & TextBox15.Text.Trim & "'  AS DATETIME) AND  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion BETWEEN CAST('" & TextBox15.Text.Trim & "'  AS DATETIME) AND  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength = 0 And TextBox16.TextLength > 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA <=  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion <=  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength > 0 And TextBox16.TextLength = 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA >=  CAST('" & TextBox15.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion >=  CAST('" & TextBox15.Text.Trim & "' AS DATETIME )"
            End If
            If (TextBox6.TextLength > 0 And TextBox5.TextLength > 0) Then
                ' Client numbers are compared as quoted strings with apostrophes doubled, so the
                ' order is textual and '100' sorts before '20'. For example, Desde 100 with Hasta
                ' empty adds AND CL.NUMCLIENTE >= '100'.
                condiciones = condiciones & "  AND CL.NUMCLIENTE BETWEEN '" & TextBox6.Text.Trim.Replace("'", "''") & "'  AND  '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE BETWEEN '" & TextBox6.Text.Trim.Replace("'", "''") & "'  AND  '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox6.TextLength = 0 And TextBox5.TextLength > 0 Then
                condiciones = condiciones & "  AND CL.NUMCLIENTE <=  '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE <=  '" & TextBox5.Text.Trim.Replace("'", "''") & "' "

            End If
            If TextBox6.TextLength > 0 And TextBox5.TextLength = 0 Then
                condiciones = condiciones & "  AND CL.NUMCLIENTE >=  '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE >=  '" & TextBox6.Text.Trim.Replace("'", "''") & "' "

            End If
        End If
    End Sub
    ''' <summary>
    ''' Works out the full date span for the report from the two date boxes. With both empty it
    ''' covers the current year. With only Desde filled it runs to 31/12 of that year, and with only
    ''' Hasta filled it starts on 01/01 of that year. With both filled they are taken as typed. The
    ''' year is the value Funcion.Cadenas.Derecha(text, 4) returns for the date text.
    ''' </summary>
    Sub MesesAfectados()
        If TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "" Then
            fechadesde = "01/01/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
            fechahasta = "31/12/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
        Else
            If TextBox16.Text.Trim = "" Then
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" & Funcion.Cadenas.Derecha(TextBox15.Text, 4)
            Else
                If TextBox15.Text.Trim = "" Then
                    fechadesde = "01/01/" & Funcion.Cadenas.Derecha(TextBox16.Text, 4)
                    fechahasta = TextBox16.Text
                Else
                    fechadesde = TextBox15.Text
                    fechahasta = TextBox16.Text
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the criteria in a fixed order and stops at the first problem, showing a popup and
    ''' focusing the box to fix. A range pair is compared by Val when both sides are numeric, so 9
    ''' to 10 passes, and as strings otherwise, so B to A fails. A report currency and a non-zero
    ''' rate are required, dates must parse, and the end date may not come before the start.
    ''' </summary>
    Function Validaciones() As Boolean
        'Verifica que el hasta no sea menor que el desde.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        'Verifica que el hasta no sea menor que el desde.
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox18.Text) And IsNumeric(TextBox19.Text) Then
                If Val(TextBox18.Text) > Val(TextBox19.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            Else
                If TextBox18.Text > TextBox19.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox17.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox17.Focus()
            Return False
        End If
        If Val(TxtMoneda1.Text) = 0 Or TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If
        ' Dates are checked only when at least one is filled; both empty is valid, and
        ' MesesAfectados then uses the current year.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' Assigning the parsed Date back to Text rewrites it in the current culture's
                    ' short date form, so later string handling sees one format.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Text = ""
                    TextBox15.Focus()
                    Return False
                Finally

                End Try
            End If
            'validacion auxiliar
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Text = ""
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            ' The order check runs only after both conversions have succeeded, so CDate here
            ' cannot fail on bad text.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                'Verifica que el hasta no sea menor que el desde.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Text = ""
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' After leaving a branch bound, the description lookup and the range check each return a
    ''' message or "0", and Mensaje ignores "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    ''' <summary>
    ''' Normalises the start date, and clears and refocuses it if it cannot be parsed or falls after
    ''' a filled end date. It does not check the year.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    'Verifica que el hasta no sea menor que el desde.
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Besides the order check, the end date must be in the same year as the start date, compared
    ''' through Funcion.Cadenas.Derecha(text, 4) of each box. CDate has just rewritten this box, so
    ''' both texts are in the same format for that comparison. A failing date is cleared and
    ''' refocused.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    'Verifica que el hasta no sea menor que el desde.
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    ElseIf Funcion.Cadenas.Derecha(TextBox15.Text, 4) <> Funcion.Cadenas.Derecha(TextBox16.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A filled currency refreshes the decimal settings and then the exchange rate; an empty one
    ''' falls back to the default currency, which rebinds TextBox17.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox17, Label28, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox17.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox18, Label33, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox19, Label32, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub
    ''' <summary>
    ''' Loads the currency returned by the Predeterminado lookup, with PRIORIDAD passed as its last
    ''' argument. It binds the currency's description to Label28, its number to TextBox17.Text and
    ''' its key to TextBox17.Tag, the key MonedaCotizacion queries with. Old bindings are cleared
    ''' first so repeated calls from Limpiar do not stack. Errors are ignored, and the user is asked
    ''' for a currency if TextBox17 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        'Rutina para cargar la moneda predeterminada  por el usuario
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox17.DataBindings.Clear()
            Label28.DataBindings.Clear()
            Label28.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox17.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the rate for the currency key in TextBox17.Tag at the date in TextBox16, so that
    ''' date must already be set. The binding is added only to copy the first row's Cotizacion1Venta
    ''' into TxtMoneda1 and is removed right away. This leaves the value editable and not tied to
    ''' the DataSet, and TextoSQL then receives it. A rate of 0 prompts the user to type one.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
                TxtMoneda1.Focus()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate values. The rate box shows CANDECIMALESIMPORTE decimals only when
    ''' DecimalPrincipal is true for the company. canDecimales follows the DECIMALES column of the
    ''' currency whose number is in TextBox17, where "0" means none.
    ''' </summary>
    Private Sub DecimalMoneda()
        'VERIFICA SI EL PRINCIPAL MANEJA DECIMALES DECIMALES
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
    End Sub
    ''' <summary>
    ''' Client bounds show APELLIDO and NOMBRE joined by a comma in SQL, and the pair is checked
    ''' with the same range rule used for branches and currencies.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label15, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps around to TextBox1, which closes the arrow-key ring.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
    End Sub
    ''' <summary>
    ''' The client search uses buscar_tabla rather than buscar; otherwise the flow matches the
    ''' branch boxes, with Label15 showing the joined APELLIDO and NOMBRE.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        'SI PRESIONO ENTER, PASO AL PROXIMO CONTROL
        If KeyAscii = 13 Then TextBox5.Focus()
        'SI PRESIONO EL ASTERISCO, LLAMO A UNA DE LAS FUNCION DE BUSQUEDA
        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 2)
            TextBox6.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label15.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            If Label15.Text = "0" Then Label15.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper client bound; Enter jumps straight to cmdMostrar and ends the Enter order, while the
    ''' asterisk search works as in TextBox6 with Label14.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()

        If KeyAscii = 42 Then
            Dim oDs As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 2)
            TextBox5.DataBindings.Clear()
            oDs.Dispose()
            oDs.Clear()
            oDs = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", oDs, "Table.NUMCODIGO"))
            Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            If Label14.Text = "0" Then Label14.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub
End Class
End Namespace
