' Collects the filters for an inventory-count report and opens the report. The filters are ranges
' of branch, voucher type, inventory number and date, plus a currency and its exchange rate.
' Typing "*" in a range box opens the BuscarCodigo lookup dialog, which leaves the chosen key in
' campo_clave_tablas; the key handler then reads that field to fill the box and its description
' label. On Mostrar, Validaciones runs first, then ArmarCondicion turns the ranges into a SQL
' fragment in condiciones, and ap hands it with the currency data to the report. On load the
' window state and the two gradient colours are read from ElriVo.xml, and they are written back on
' close.
Imports BD.Database
Imports SentInformes.Informes
Imports Funcion.Funcion
Imports Funcion.Sistema
Imports System.Reflection
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class ControlCargaInventario
    ''' <summary>
    ''' Fields shared by the event handlers. condiciones is written only by ArmarCondicion and read
    ''' by ap. campo_clave_tablas is the lookup result: buscar_tabla and buscar_inventario reset it
    ''' to "0" and set it to the chosen key on OK. canDecimales is set by DecimalMoneda and passed
    ''' to the report.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Int64 = 0
    Dim costo As Int64 = 0
    Dim campo_clave_tablas As String
    Dim moneda_informe As Int64 = 0
    Dim canDecimales As Integer
    ''' <summary>
    ''' Mirrors CheckBox1 through CheckBox1_CheckedChanged.
    ''' </summary>
    Dim fecha_ingreso As Boolean = False
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names kept by ColorChanged so that the Closing handler can store them in ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refresh repaints the form so OnPaintBackground draws the gradient with the new colour. The
    ''' names are saved as text because the XML file stores colours as strings, which
    ''' Configuraciones turns back into colours through AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' If the brush cannot be built, for example with an empty client rectangle while the window is
    ''' minimised, the exception is swallowed and no background is drawn. Finally disposes the brush
    ''' only if one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
             Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so each resize needs a full repaint to stretch it
    ''' to the new size.
    ''' </summary>
    Private Sub ControlCargaInventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" entries under
    ''' configuration/Usuario with this form's keys are used. A value of "1" maximises the window;
    ''' any other value restores it. The colour values go through AColor. A missing file or
    ''' missing elements throw here, and nothing in this method catches them.
    ''' </summary>
    Sub Configuraciones()
        ' The settings file is looked up next to the running assembly, not in the current working
        ' directory.
        Dim OMiAppDomain As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim x As String = OMiAppDomain.Location
        Dim y As String = x
        y = Path.GetDirectoryName(x)
        Dim z As New FileInfo(y & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(z.FullName)

        ' Each child of configuration/Usuario is checked against all three keys in turn. Every
        ' "add" element therefore needs a key attribute, and a matching element also needs a value
        ' attribute, or GetNamedItem returns Nothing and the access throws.
        For Each Nodo As XmlNode In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same three keys back to ElriVo.xml and saves the whole file. Only keys already
    ''' present are updated; none are added. Any state other than Maximized, including Minimized, is
    ''' stored as "0".
    ''' </summary>
    Private Sub ControlCargaInventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Loads the same file that Configuraciones read, so all other entries in it are saved back
        ' unchanged.
        Dim OMiAppDomain As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim x As String = OMiAppDomain.Location
        Dim y As String = x
        y = Path.GetDirectoryName(x)
        Dim z As New FileInfo(y & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(z.FullName)

        For Each Nodo As XmlNode In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventario" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor1" Then
                    ' Color1 and Color2 hold the last values seen by ColorChanged.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaInventarioColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole file in place; a read-only or locked file makes Save throw during
        ' closing.
        doc.Save(z.FullName)
    End Sub

    ''' <summary>
    ''' Applies font and colour styling to the direct children of elControl and hooks
    ''' Escape-to-close on each of them. Controls nested inside containers such as a GroupBox are
    ''' not visited, because there is no recursion. Types are matched by exact class name, so a
    ''' subclass with another name gets no styling. Each size is the shared TAMANO value plus 0.25
    ''' point; for example TAMANO1 = 8 gives 8.25pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentfun As New Funcion.Funcion
        Dim tamaño As Single = TAMANO1 + 0.25
        Dim tamaño2 As Single = TAMANO2 + 0.25
        Dim tamaño3 As Single = TAMANO3 + 0.25
        Dim tamaño4 As Single = TAMANO4 + 0.25

        For Each Control As Control In elControl.Controls
            ' Every direct child gets this handler even if it has its own KeyPress handler below.
            ' Both handlers run, so Escape closes the form from any of these controls.
            AddHandler Control.KeyPress, AddressOf Salir

            If Control.GetType.Name = "TextBox" Or _
                Control.GetType.Name = "RadioButton" Or _
                Control.GetType.Name = "TxtConta" Or _
                Control.GetType.Name = "ComboBox" Then
                Control.Font = New Font("Microsoft Sans Serif", tamaño, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The ColorRed, ColorGreen and ColorBlue results are cast to Byte, so each must be
                ' in the range 0 to 255 or CType throws an OverflowException.
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(sentfun.ColorRed(CONCOLOR1), Byte), CType(sentfun.ColorGreen(CONCOLOR1), Byte), CType(sentfun.ColorBlue(CONCOLOR1), Byte))
            End If

            If Control.GetType.Name = "Label" Or _
                Control.GetType.Name = "GroupBox" Then
                Control.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(sentfun.ColorRed(CONCOLOR2), Byte), CType(sentfun.ColorGreen(CONCOLOR2), Byte), CType(sentfun.ColorBlue(CONCOLOR2), Byte))
            End If

            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New Font("Microsoft Sans Serif", tamaño, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(sentfun.ColorRed(CONCOLOR4), Byte), CType(sentfun.ColorGreen(CONCOLOR4), Byte), CType(sentfun.ColorBlue(CONCOLOR4), Byte))
            End If

            If Control.GetType.Name = "Button" Then
                Control.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(sentfun.ColorRed(CONCOLOR3), Byte), CType(sentfun.ColorGreen(CONCOLOR3), Byte), CType(sentfun.ColorBlue(CONCOLOR3), Byte))
            End If

            If Control.GetType.Name = "TxtMoneda" Then
                Control.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(sentfun.ColorRed(CONCOLOR3), Byte), CType(sentfun.ColorGreen(CONCOLOR3), Byte), CType(sentfun.ColorBlue(CONCOLOR3), Byte))
            End If

        Next


    End Sub

    ''' <summary>
    ''' Code 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string "0" means "no message". Helpers whose result may be "0" can therefore be passed
    ''' straight in, as the Validated handlers do, and nothing is shown. The popup hides itself
    ''' after showing.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Resets every range box and its description label. It then sets today's date as the To date
    ''' and reloads the default currency.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label35.Text = ""

        campo_clave_tablas = 0
        ' The To date must be set before MonedaPredeterminada, because MonedaCotizacion looks up
        ' the exchange rate for the date in TextBox16.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Captions and tooltips are set in code; the "&amp;" in the button texts sets their Alt
    ''' shortcut keys.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label2.Text = "Desde Tipo Comprobante"
        Label4.Text = "Hasta Tipo Comprobante"
        Label6.Text = "Desde Nro Comprobante"
        Label5.Text = "Hasta Nro Comprobante"
        Label8.Text = "Desde Fecha"
        Label7.Text = "Hasta Fecha"
        Label11.Text = "Moneda"
        Label14.Text = "Cotizacion"

        CheckBox3.Text = "Todos"
        CheckBox1.Text = "Fecha de Grabación"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Styling runs first so that later steps work on styled controls. Limpiar loads the default
    ''' currency and rate. Configuraciones runs last and restores the saved window state and
    ''' colours.
    ''' </summary>
    Private Sub ControlCargaInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Stores the table and column names in the shared search variables before opening
    ''' BuscarCodigo, then shows the dialog modally. campo_clave_tablas ends as "0" unless the user
    ''' confirms with OK, in which case it holds CodBuscar from the result.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Int64 = 0)
        Dim BuscarCodigoVB As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        BuscarCodigoVB.Text = nombre_tabla
        BuscarCodigoVB.ShowDialog()

        If BuscarCodigoVB.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parms As parametros = BuscarCodigoVB.ResultadoBusqueda
            campo_clave_tablas = parms.CodBuscar
        End If
        BuscarCodigoVB.Dispose()
    End Sub

    ''' <summary>
    ''' Follows the same flow as buscar_tabla, and the lookup result arrives the same way in
    ''' campo_clave_tablas.
    ''' </summary>
    Sub buscar_inventario(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Int64 = 0, Optional ByVal where As String = "")
        Dim BuscarCodigoVB As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        BuscarCodigoVB.Text = nombre_tabla
        BuscarCodigoVB.ShowDialog()
        If BuscarCodigoVB.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parms As parametros = BuscarCodigoVB.ResultadoBusqueda
            campo_clave_tablas = parms.CodBuscar
        End If
        BuscarCodigoVB.Dispose()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the To branch box. "*" (42) opens the branch lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' The old binding must be cleared first, because adding a second binding to Text
            ' throws.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' Fetches the selected branch and binds the box to the NUMCODIGO column of the "Table"
            ' table. Binding shows the first row's value. If the dialog was cancelled the key is
            ' "0", so both helpers are queried with "0".
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)

            ' Descripcion_Tabla returns "0" when nothing is found, and that is shown as a blank
            ' label.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            ' Marks the "*" as handled so it is not typed into the box.
            e.Handled = True
        End If

        ' Clears the code-0 (NUL) character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup flow as TextBox1, for the To branch. Enter moves on to the From voucher-type
    ''' box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type lookup for the From box, showing the description in Label19. Enter moves on to
    ''' the To box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type lookup for the To box. Enter moves on to the From inventory number.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 2)
            TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label31.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label31.Text = "0" Then
                Label31.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Inventory lookup for the From box. The number is NUMINVENTARIO, and the label shows the
    ''' inventory date.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            ' The column expression in the number-column position formats FECHAINVENTARIO with
            ' style 103 (dd/mm/yyyy). This makes the dialog and the label show a date instead of a
            ' plain code.
            buscar_inventario("INVENTARIO", "NUMINVENTARIO", "CODINVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", 1, "ESTADO = 0 AND CODEMPRESA = ")
            TextBox11.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label23.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "INVENTARIO", "CODINVENTARIO", campo_clave_tablas, EmpCodigo)
            If Label23.Text = "0" Then
                Label23.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Inventory lookup for the To box, with the date shown in Label35. Enter moves on to the From
    ''' date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_inventario("INVENTARIO", "NUMINVENTARIO", "CODINVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", 1, "ESTADO = 0 AND CODEMPRESA = ")
            TextBox12.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label35.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "INVENTARIO", "CODINVENTARIO", campo_clave_tablas, EmpCodigo)
            If Label35.Text = "0" Then
                Label35.Text = ""
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date entry mask. It accepts only "/", digits, backspace (8), Enter (13) and space, and any
    ''' other key is swallowed through KeyAscii = 0. A slash is added before a digit typed when the
    ''' text is 2 or 5 characters long. For example, text "01" plus "0" becomes "01/0", and "01/02"
    ''' plus "2" becomes "01/02/2". The added slash goes at the end of the text, so the mask assumes
    ''' typing at the end.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena As Object = "/0123456789" & Chr(8) & Chr(13) & " "

        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same mask for the To date. Enter moves on to the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena As Object = "/0123456789" & Chr(8) & Chr(13) & " "

        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only characters in the shared StringCadena set are allowed. The "*" lookup below works only
    ''' if that set contains "*".
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If

            If KeyAscii = 42 Then
                KeyAscii = 0
                ' The key is reset before the lookup, so a cancelled dialog leaves it at 0 and the
                ' currency fields keep their values. The "<> 0" check compares the string key
                ' numerically.
                Me.campo_clave_tablas = 0
                buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If Me.campo_clave_tablas <> 0 Then
                    ' Tag holds the currency key, which MonedaCotizacion and the report both read.
                    ' The visible text holds the currency number.
                    TextBox13.Tag = campo_clave_tablas
                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                    Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                End If
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the exchange rate moves focus to the Mostrar button, so that a further Enter runs
    ''' the report.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Up and Down arrows walk one cycle through the boxes: 1, 2, 3, 4, 11, 12, 15, 16, 13,
    ''' TxtMoneda1, and back to 1. Each KeyDown handler below is one step of that cycle in both
    ''' directions.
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
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the currency moves to the exchange rate, which TxtMoneda1_KeyDown leaves toward
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Limpiar also reloads the default currency and exchange rate.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before ap, because ap reads the condiciones field it fills. Nothing
    ''' runs if validation fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim resp As Boolean

        resp = Validaciones()

        If resp Then
            ArmarCondicion()
            ap()
        End If
    End Sub
    ''' <summary>
    ''' Shows the inventory counts of the ranges (condiciones, built by ArmarCondicion) in the
    ''' report currency.
    ''' </summary>
    Private Sub ap()
        ' Passes the currency key, its description, the exchange rate text and the decimal count
        ' from DecimalMoneda. It also passes the raw date texts, the branch description labels and
        ' the SQL fragment.
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaInventario
        reporte.SetDataSource(informe.InfControlCargaInventario(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                                Label18.Text, Label30.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Builds condiciones from scratch on every call. Each range pair gives a two-sided clause when
    ''' both ends are filled, a one-sided clause when only one is, and nothing when both are empty.
    ''' Every clause starts with "AND " so it can be appended to an existing WHERE. Single quotes
    ''' are doubled. For example, TextBox1 "1" with TextBox2 empty gives "AND S.NUMSUCURSAL &gt;=
    ''' '1' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Not CheckBox3.Checked Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND T.NUMTIPOCOMPRO <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND I.NUMINVENTARIO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND I.NUMINVENTARIO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND I.NUMINVENTARIO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND I.NUMINVENTARIO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            ' The dates go into SQL as the text Validaciones wrote back, which is in the current
            ' culture's short-date format.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND I.FECHAINVENTARIO >= '" & TextBox15.Text.Trim.Replace("'", "''") & "' AND I.FECHAINVENTARIO <= '" & TextBox16.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND I.FECHAINVENTARIO >= '" & TextBox15.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND I.FECHAINVENTARIO <= '" & TextBox16.Text.Trim.Replace("'", "''") & "' "
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first failure, after showing a message and moving focus to the
    ''' offending box. Pairs where both values are numeric are compared by value, and others as
    ''' strings. For example, "9" to "10" passes numerically, but as strings "9" &gt; "10" would
    ''' fail.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox11.Text) And IsNumeric(TextBox12.Text) Then
                If Val(TextBox11.Text) > Val(TextBox12.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox12.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If TextBox11.Text > TextBox12.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox12.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If

        ' Each filled date is parsed with CDate and written back in the current culture's format.
        ' Later checks and ArmarCondicion therefore see a normalised date, and an unparseable one
        ' stops validation.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If Me.TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch fec1 As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Validaciones = False
                    Exit Function
                Finally
                End Try
            End If
            If Me.TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch fec2 As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Validaciones = False
                    Exit Function
                End Try
            End If

            ' With both dates present, a To date earlier than the From date fails.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If

        ' Currency and exchange rate are required. This block is the only place where the result
        ' becomes True, and it is reached only when every range check above has passed.
        If Me.TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Validaciones = False
        Else
            If Me.TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Validaciones = False
            Else
                Validaciones = True
            End If
        End If


    End Function

    ''' <summary>
    ''' descripcion_rango fills the description label from the branch number.
    ''' validacion_rango_informe checks the pair. A "0" result from either call shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Same checks for the To branch, again validating the full pair.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Voucher-type description and range check for the From box.
    ''' </summary>
    Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    ''' <summary>
    ''' Voucher-type description and range check for the To box.
    ''' </summary>
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    ''' <summary>
    ''' Inventory checks; the label gets the formatted inventory date rather than a description.
    ''' </summary>
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMINVENTARIO", "INVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Same inventory checks for the To box.
    ''' </summary>
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMINVENTARIO", "INVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Normalises the From date on leave and warns if it is after the To date. An unparseable date
    ''' gives a message and takes focus back. Leaving the box empty is allowed.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch fec1 As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same normalisation for the To date. An empty To date is replaced with today's date, so the
    ''' To date is never left blank after leaving the box.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch fec2 As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try

        Else
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed currency number against MONEDA, with Label9 as the description target. A
    ''' valid entry reloads the exchange rate and decimal settings; an empty one falls back to the
    ''' default currency.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, _
                                                                TextBox13, _
                                                                Label9, _
                                                                "CODMONEDA", _
                                                                "MONEDA", _
                                                                "DESMONEDA", _
                                                                "NUMMONEDA", _
                                                                EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            Call MonedaCotizacion()
            Call DecimalMoneda()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            fecha_ingreso = True
        Else
            fecha_ingreso = False
        End If
    End Sub

    ''' <summary>
    ''' Predeterminado returns the default currency chosen by PRIORIDAD. The label text, box text
    ''' and Tag are bound to its first row, and the old bindings are cleared first so the adds do
    ''' not throw. Errors are swallowed, but Finally still warns when no currency number ended up in
    ''' the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds3 As New DataSet
            ds3 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", ds3, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", ds3, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", ds3, "Table.CODMONEDA"))
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch

        Finally
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selling rate (Cotizacion1Venta) for the currency in TextBox13.Tag on the To date
    ''' in TextBox16. Adding the binding copies the first row's value into the box, and clearing it
    ''' at once leaves that value as plain editable text. Any exception is shown in full in a
    ''' message box, and an empty result gives a warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            Dim ds4 As New DataSet
            ds4 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds4, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two decimal counts. The rate box allows CANDECIMALESIMPORTE decimals only when
    ''' DecimalPrincipal is True for the company, and 0 otherwise. The report's canDecimales is 0
    ''' when the currency row's DECIMALES column is "0", and CANDECIMALESIMPORTE for any other
    ''' value. The currency row is found by the NUMMONEDA typed in TextBox13.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text(), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
