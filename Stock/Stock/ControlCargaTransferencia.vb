' Collects the criteria for a transfer report: branch, voucher type and transfer number ranges, a
' date range, a report currency with its exchange rate, an optional receiving branch and one of
' four amount options. It then builds a SQL condition fragment and shows the report in a viewer.
' Load styles the controls, hooks Escape to close, sets default values (today's date, default
' currency and its rate), sets captions and restores window state and gradient colors from
' ElriVo.xml; Closing writes them back. The field campo_clave_tablas carries the key picked in the
' lookup dialog from buscar_tabla back to the key handler that opened it. cmdMostrar must run
' Validaciones, then ArmarCondicion, then aq, because aq reads the condiciones that ArmarCondicion
' leaves behind.
Option Explicit On

Imports WinPopup
Imports System.Xml
Imports System.Data.SqlClient
Imports APIShopping.API
Imports SentInformes
Imports System.IO
Namespace stock
Partial Public Class ControlCargaTransferencia
#Region " Windows Form Designer generated code "

    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key chosen in the last lookup dialog. It is declared as a String but is assigned and
    ''' compared as a number, which relies on VB's implicit conversions. Zero means nothing was
    ''' chosen.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean = False
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Color names captured in ColorChanged. Closing writes whatever these hold into ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Decimal count passed to the report: 0 when the currency's DECIMALES column is "0", otherwise
    ''' CANDECIMALESIMPORTE (set in DecimalMoneda).
    ''' </summary>
    Private canDecimales As Integer

#End Region

    ''' <summary>
    ''' Repaints the gradient with the new colors and records their names so Closing can persist
    ''' them. Color.Name yields the known color name, or the ARGB hex text for a custom color, and
    ''' AColor reads that text back in Configuraciones.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Call Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. If creating or filling the brush throws, for
    ''' example with an empty client rectangle while minimized, painting is skipped silently.
    ''' Finally disposes the brush only when it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not (brush Is Nothing) Then brush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed for the new size instead of keeping the
    ''' old painted area.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call Refresh()
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the executing assembly and scans the &lt;add&gt; nodes
    ''' under configuration/Usuario. The key ControlCargaTransferencia with value "1" maximizes the
    ''' form and any other value leaves it normal. The two Color keys restore the gradient colors
    ''' through AColor. Nothing is caught here, so a missing file or section raises out of the Load
    ''' handler.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strArchivoConfiguracion As String = asm.Location
        strArchivoConfiguracion = Path.GetDirectoryName(strArchivoConfiguracion)


        Dim oInfo As New FileInfo(strArchivoConfiguracion & "\ElriVo.xml")
        Dim oXmlDoc As New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        oXmlDoc.XmlResolver = Nothing
        oXmlDoc.Load(oInfo.FullName)
        ' The XmlDocument/XmlNode indexers return the first child element with that name, or
        ' Nothing, in which case the loop raises NullReferenceException.
        For Each oXmlNode As XmlNode In oXmlDoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                ' Assumes every <add> node carries both "key" and "value" attributes; a missing
                ' one makes GetNamedItem return Nothing.
                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    If oXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It walks the same nodes, stores "1" or "0" for the current window
    ''' state and writes Color1/Color2 into the color keys, then saves the file. Only keys already
    ''' present are updated; none are added. Escape (through Salir) also reaches this handler,
    ''' because it closes the form.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strArchivoConfiguracion As String = asm.Location
        strArchivoConfiguracion = Path.GetDirectoryName(strArchivoConfiguracion)


        Dim oInfo As New FileInfo(strArchivoConfiguracion & "\ElriVo.xml")
        Dim oXmlDoc As New XmlDocument
        oXmlDoc.XmlResolver = Nothing
        oXmlDoc.Load(oInfo.FullName)
        For Each oXmlNode As XmlNode In oXmlDoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If oXmlNode.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saves over the same file that was loaded, so the next Configuraciones call sees these
        ' values.
        oXmlDoc.Save(oInfo.FullName)
    End Sub

    ''' <summary>
    ''' Applies the theme fonts and colors to the direct children of elControl, matched by exact
    ''' type name, and hooks Salir to KeyPress on elControl and on each direct child. There is no
    ''' recursion, so controls nested inside a GroupBox or panel are neither restyled nor hooked.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Func As New Funcion.Funcion
        ' The sizes are TAMANO1..TAMANO4 plus a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25 pt for text boxes, radio buttons, combos and check boxes.
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        Dim Ctl As System.Windows.Forms.Control
        For Each Ctl In elControl.Controls
            AddHandler Ctl.KeyPress, AddressOf Salir
            If Ctl.GetType.Name = "TextBox" Or Ctl.GetType.Name = "RadioButton" Or Ctl.GetType.Name = "TxtConta" _
                Or Ctl.GetType.Name = "ComboBox" Then
                Ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed/ColorGreen/ColorBlue split the CONCOLOR value into the three channels
                ' that FromArgb needs.
                Ctl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(CONCOLOR1), Func.ColorGreen(CONCOLOR1), Func.ColorBlue(CONCOLOR1))
            End If
            If Ctl.GetType.Name = "Label" Or Ctl.GetType.Name = "GroupBox" Then
                Ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(CONCOLOR2), Func.ColorGreen(CONCOLOR2), Func.ColorBlue(CONCOLOR2))
            End If
            If Ctl.GetType.Name = "CheckBox" Then
                Ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(CONCOLOR4), Func.ColorGreen(CONCOLOR4), Func.ColorBlue(CONCOLOR4))

            End If
            If Ctl.GetType.Name = "Button" Then
                Ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = System.Drawing.Color.FromArgb(Func.ColorRed(CONCOLOR3), Func.ColorGreen(CONCOLOR3), Func.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Character 27 is Escape. Any hooked control therefore closes the form, which in turn triggers
    ''' the settings save in Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Shows a popup notification titled ElriVo and sets its auto-show and auto-hide properties.
    ''' The helper functions used in the Validated handlers return "0" when they have nothing to
    ''' report, so that value is ignored here.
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
    ''' Resets all criteria to their defaults. The Hasta date becomes today, and the default
    ''' currency and its rate are reloaded. TextBox13 and TxtMoneda1 are not blanked here;
    ''' MonedaPredeterminada rebinds them.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        Label9.Text = ""
        Label12.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label23.Text = ""
        Label25.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label35.Text = ""
        Label37.Text = ""
        ' When CheckBox2 was unchecked, checking it fires CheckBox2_CheckStateChanged, which
        ' clears the other three options, so the amount option returns to Promedio.
        CheckBox2.Checked = True
        ' Must come before MonedaPredeterminada, because MonedaCotizacion reads TextBox16 as the
        ' date of the rate.
        TextBox16.Text = Now.ToShortDateString
        Call MonedaPredeterminada()

        ' Zero marks "no lookup selection", the same value buscar_tabla uses after a cancelled
        ' dialog.
        campo_clave_tablas = 0
    End Sub

    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"

        Label2.Text = "Desde Tipo Comprobante"
        Label4.Text = "Hasta Tipo Comprobante"

        Label6.Text = "Desde Nro Comprobante"
        Label5.Text = "Hasta Nro Comprobante"
        Label8.Text = "Desde Fecha Transferencia"
        Label10.Text = "Sucursal Ingreso"
        Label7.Text = "Hasta Fecha Transferencia"

        Label11.Text = "Moneda Informe"
        Label14.Text = "Cotizacion"

        CheckBox3.Text = "TODOS"
        CheckBox1.Text = "FECHA INGRESO"
        CheckBox2.Text = "Promedio"
        CheckBox4.Text = "Ultimo"
        CheckBox5.Text = "Precio"
        CheckBox6.Text = "Resumen"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' AsignarEventos runs first so the styling is in place, then Limpiar loads defaults (it may
    ''' show a popup if there is no default currency), then the captions are set, and finally the
    ''' saved window state and colors are applied.
    ''' </summary>
    Private Sub ControlCargaTransferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()

        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' Fills the shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus variables, then
    ''' shows BuscarCodigo modally with the table name as its title. On OK, it copies the chosen
    ''' CodBuscar into campo_clave_tablas for the caller to use. The dialog is disposed afterwards
    ''' in every case.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)
        Dim buscar As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        ' Reset before the dialog so that a cancelled search leaves 0, which the callers then pass
        ' on to DsRecorrerTabla and Descripcion_Tabla.
        campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then
            Dim parametro As parametros
            parametro = buscar.ResultadoBusqueda
            campo_clave_tablas = parametro.CodBuscar
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. '*' (character 42) opens the branch lookup, binds the text to the
    ''' NUMCODIGO of the chosen record and shows its description in Label18. Setting e.Handled keeps
    ''' the '*' itself out of the box. TextBox2, 3, 4, 11, 12 and 5 repeat this pattern with their
    ''' own tables and labels.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox2.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Bindings must be cleared first, because adding a second "Text" binding to the same
            ' control throws ArgumentException.
            TextBox1.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' "Table.NUMCODIGO" binds to the column NUMCODIGO of the DataTable named Table, so the
            ' box shows that column from the current (first) row returned for the chosen key.
            TextBox1.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A result of "0" is treated as "no description found", for example after a cancelled
            ' lookup, and is shown as blank.
            If Label18.Text = "0" Then Label18.Text = ""
            e.Handled = True
        End If
        ' KeyAscii keeps its typed value in this handler, so this branch only suppresses a NUL
        ' character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox3.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            ' Same lookup as TextBox1, for the Hasta branch; its description goes to Label30.
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then Label30.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox4.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            ' Voucher type lookup: NUMTIPOCOMPRO is the code shown and DESCOMPROBANTE the
            ' description placed in Label19.
            Call buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox3.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox11.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            ' Hasta voucher type. It uses the same table as TextBox3, and its description goes to
            ' Label31.
            Call buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox4.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            Label31.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label31.Text = "0" Then Label31.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox12.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            ' Transfer lookup, opened with search order 1. The column passed in the numeric-code
            ' position is the transfer date formatted by SQL Server CONVERT style 103
            ' (dd/mm/yyyy), and the description column is NUMTRANSFERENCIA.
            Call buscar_tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", 1)
            TextBox11.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            ' For transfers, the label shows the formatted transfer date rather than a name.
            Label23.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "TRANFERENCIA", "CODTRANSFERENCIA", campo_clave_tablas, EmpCodigo)
            If Label23.Text = "0" Then Label23.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then TextBox15.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            Call buscar_tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", 1)
            TextBox12.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            ' Same as TextBox11, for the Hasta transfer number; the date goes to Label35.
            Label35.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "TRANFERENCIA", "CODTRANSFERENCIA", campo_clave_tablas, EmpCodigo)
            If Label35.Text = "0" Then Label35.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Input mask for the Desde date. Only '/', digits, '*', backspace, Enter and space pass; any
    ''' other key has KeyAscii set to 0 and is swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Y As Object = "/0123456789*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(CStr(Y), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended before a digit when the text is 2 or 5 characters long. Typing
            ' eight digits in a row therefore yields dd/mm/yyyy, with slashes after the 2nd and
            ' 4th digit.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If KeyAscii = Keys.Enter Then TextBox16.Focus()
            ' '*' fills in today's short date, announces it in a popup, and is then suppressed so
            ' it does not land in the text.
            If KeyAscii = 42 Then
                Call Mensaje("Fecha de hoy cargada como fecha desde")
                TextBox15.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same mask as TextBox15, for the Hasta date; Enter moves on to the currency box
        ' TextBox13.
        Dim Y As Object = "/0123456789*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(CStr(Y), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If KeyAscii = Keys.Enter Then TextBox13.Focus()
            If KeyAscii = 42 Then
                Call Mensaje("Fecha de hoy cargada como fecha hasta")
                TextBox16.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The currency code accepts letters (including ñ/Ñ and accented vowels), digits, / &amp; # @,
    ''' backspace, Enter, space and '*'. '*' opens the MONEDA lookup. On a selection, Tag receives
    ''' CODMONEDA, which aq and MonedaCotizacion use as the currency key. Text receives NUMMONEDA,
    ''' which DecimalMoneda uses, and Label9 receives the description.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Y As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & Chr(32) & "*"
        If InStr(CStr(Y), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then TxtMoneda1.Focus()
            If KeyAscii = 42 Then
                KeyAscii = 0
                ' Cleared before the dialog so the check below can tell a real choice from a
                ' cancel.
                campo_clave_tablas = "0"
                Call buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                ' On cancel the previous currency, rate and decimals remain unchanged.
                If campo_clave_tablas <> 0 Then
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

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on the rate moves to the receiving branch; other keys are left to the TxtMoneda1
        ' control.
        If KeyAscii = Keys.Enter Then TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Up/Down arrows move between the criteria in the order TextBox1, 2, 3, 4, 11, 12, 15, 16, 13,
    ''' TxtMoneda1, 5, and then back to TextBox1. Up from TextBox1 goes to TxtMoneda1 rather than to
    ''' TextBox5.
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
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order is required. A failed validation stops everything, and aq reads condiciones, so
    ''' without ArmarCondicion the report would use the criteria from the previous click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call aq()
        End If
    End Sub
    ''' <summary>
    ''' Shows the transfers of the ranges (condiciones, built by ArmarCondicion) in the report
    ''' currency, at the average cost when Promedio is checked, else at the last cost; one row a
    ''' transfer when Resumen is checked.
    ''' </summary>
    Private Sub aq()
        Dim costoPromedio As Byte
        Dim resumen As Byte
        ' Only the Promedio and Resumen flags reach the report as 0/1 bytes. With Ultimo or Precio
        ' checked, both flags are 0.
        If CheckBox2.Checked = True Then costoPromedio = 1 Else costoPromedio = 0
        If CheckBox6.Checked = True Then resumen = 1 Else resumen = 0

        ' Each click creates a new viewer and report instance and shows it non-modally, so several
        ' reports can be open at once.
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaTransferencias
        ' The arguments are the currency key from TextBox13.Tag, its description, the rate text
        ' and decimal count, the two date texts as normalized by Validaciones, the two branch
        ' descriptions, the condition fragment and the two flags.
        reporte.SetDataSource(informe.InfControlCargaTransferencias(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                                    Label18.Text, Label30.Text, condiciones, costoPromedio, resumen))
        ' Hides the viewer's group tree panel so the report uses the full window width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""
        If Not CheckBox3.Checked Then
            ' armar_condiciones_informe appends the clause for the range formed by the two text
            ' boxes on the given column and returns the extended fragment.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "SO.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "T.NUMTIPOCOMPRO", TextBox3, TextBox4, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TRA.NUMTRANSFERENCIA", TextBox11, TextBox12, 10, 0)
            ' There are three date cases: both dates give BETWEEN, only Desde gives >=, and only
            ' Hasta gives <=. With neither date, no date clause is added. For example, with only
            ' Desde filled, the fragment gains "AND TRA.FECHATRANSFERENCIA >= CAST('<Desde>'AS
            ' DATETIME) ".
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND TRA.FECHATRANSFERENCIA BETWEEN CAST('" + TextBox15.Text.Trim + "' AS DATETIME) AND CAST('" + TextBox16.Text.Trim + "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND TRA.FECHATRANSFERENCIA >= CAST('" + TextBox15.Text.Trim + "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND TRA.FECHATRANSFERENCIA <= CAST('" + TextBox16.Text.Trim + "' AS DATETIME) "
            End If
            ' The receiving branch is compared as a quoted literal, with single quotes doubled to
            ' keep the SQL string intact.
            If TextBox5.Text.Trim.Length > 0 Then
                condiciones = condiciones + "AND SD.NUMSUCURSAL = '" + TextBox5.Text.Replace("'", "''") + "' "
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after showing a popup and focusing the offending
    ''' box, and returns True only when all checks pass. The range checks compare the raw text of
    ''' the two boxes, not numbers.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim().Length <> 0 And TextBox2.Text.Trim().Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim().Length <> 0 And TextBox4.Text.Trim().Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim().Length <> 0 And TextBox12.Text.Trim().Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        ' Each non-empty date is parsed to DateTime and written back, so the text becomes the
        ' culture's short date form that ArmarCondicion later embeds. Any text that does not parse
        ' fails the check.
        If TextBox15.Text.Trim().Length <> 0 Or TextBox16.Text.Trim().Length <> 0 Then
            If TextBox15.Text.Trim() <> "" Then
                Try
                    TextBox15.Text = CType(TextBox15.Text, DateTime)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim() <> "" Then
                Try
                    TextBox16.Text = CType(TextBox16.Text, DateTime)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim().Length <> 0 And TextBox16.Text.Trim().Length <> 0 Then
                ' Equal dates are accepted; only a Hasta date earlier than Desde is rejected.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' A currency and a rate are both required. In addition, at least one of the four amount
        ' options must be checked. The CheckStateChanged handlers keep at most one checked, and
        ' this check guarantees at least one.
        If TextBox13.Text.Trim() = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim() = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            Else
                If CheckBox2.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False Then
                    Mensaje("Marque una opción para importe o si desea vizualisar el RESUMEN de Transferencias")
                    CheckBox2.Focus()
                    Return False
                End If

            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' descripcion_rango fills the label from the typed code, and validacion_rango_informe checks
    ''' the Desde/Hasta pair. Each returns a message or "0", and Mensaje ignores "0". Both boxes of
    ''' a pair run the same pair check.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' For transfers, the "description" is the transfer date in dd/mm/yyyy form.
        Call Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", CStr(EmpCodigo)))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Normalizes the Desde date as Validaciones does and warns if it is later than Hasta.
    ''' Validated fires after focus has left, so Focus() pulls the user back to the box; this only
    ''' warns and does not cancel.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim().Length <> 0 Then
            Try
                TextBox15.Text = CType(TextBox15.Text, DateTime)
                If TextBox16.Text.Trim().Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox15_Validated for the Hasta date, with its own message and focus target.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim().Length <> 0 Then
            Try
                TextBox16.Text = CType(TextBox16.Text, DateTime)
                If TextBox15.Text.Trim().Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Validates the currency code against MONEDA, passing cmdMostrar and Label9 to the helper. A
    ''' non-empty code then drives the decimal count and the rate, while an emptied box falls back
    ''' to the default currency.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)))
        If TextBox13.Text.Trim() <> "" Then
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Else
            Call MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Keeps fecha_ingreso equal to the check state of FECHA INGRESO.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            fecha_ingreso = True
        Else
            fecha_ingreso = False
        End If
    End Sub

    ''' <summary>
    ''' Binds Label9 and TextBox13 (Text and Tag) to the first row that Predeterminado returns for
    ''' MONEDA, then derives the decimals and the rate from it. Any error is swallowed, and Finally
    ''' still warns when no currency code ended up in TextBox13.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dts As New DataSet
            dts = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Clears the existing bindings before re-adding; otherwise a second call from Limpiar
            ' or TextBox13_Validated would bind the same property twice and throw.
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", dts, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", dts, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", dts, "Table.CODMONEDA"))
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            If TextBox13.Text = "" Then Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the rate of the TextBox13.Tag currency for the Hasta date in TextBox16. The value
    ''' is copied into TxtMoneda1 through a temporary binding to Cotizacion1Venta, and the binding
    ''' is removed right away. The text then stays as an editable value, and the next call can bind
    ''' again. Errors are shown in a message box, and Finally warns, quoting the date, when no rate
    ''' was found.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dts As New DataSet
            dts = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub DecimalMoneda()
        ' The rate box uses CANDECIMALESIMPORTE decimals only when DecimalPrincipal is true for
        ' the company, and 0 otherwise.
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Looked up by NUMMONEDA = TextBox13.Text. A DECIMALES of "0" gives a 0-decimal report;
        ' any other result, such as "1", gives CANDECIMALESIMPORTE. A "0" returned for a code with
        ' no match also yields 0 decimals.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    ''' <summary>
    ''' Promedio, Ultimo, Precio and Resumen behave as mutually exclusive options: checking one
    ''' clears the other three. Unchecking does nothing, so all four can be cleared, and
    ''' Validaciones rejects that state. The clears fire the other handlers, but those act only when
    ''' checked, so there is no loop.
    ''' </summary>
    Private Sub CheckBox4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckStateChanged
        If CheckBox4.Checked = True Then
            CheckBox2.Checked = False
            CheckBox5.Checked = False
            CheckBox6.Checked = False
        End If
    End Sub

    Private Sub CheckBox5_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckStateChanged
        If CheckBox5.Checked = True Then
            CheckBox4.Checked = False
            CheckBox2.Checked = False
            CheckBox6.Checked = False
        End If
    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckStateChanged
        If CheckBox2.Checked = True Then
            CheckBox4.Checked = False
            CheckBox5.Checked = False
            CheckBox6.Checked = False
        End If
    End Sub

    Private Sub CheckBox6_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckStateChanged
        If CheckBox6.Checked = True Then
            CheckBox2.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Part of the arrow cycle: Up goes to the rate and Down wraps around to the first criterion,
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same lookup pattern as TextBox1, for the single receiving branch. Its description goes to
    ''' Label12, and Enter moves to cmdMostrar.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then cmdMostrar.Focus()
        If KeyAscii = 42 Then
            Dim dts As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox5.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label12.Text = "0" Then Label12.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only fills the description; this field has no Desde/Hasta pair to check.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox5, Label12, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
