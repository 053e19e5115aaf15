' Collects from/to filters for branch, voucher type, adjustment number, family, adjustment date
' and concept, plus a report currency and exchange rate, and opens a report window built from
' them. Load styles the form's direct child controls and clears the fields, which also loads the
' default currency with its decimals and its rate for the Hasta date; it then applies the window
' settings saved in ElriVo.xml, and Closing writes them back. A '*' in a range box opens the
' BuscarCodigo lookup through buscar_tabla, which returns the chosen key in the shared
' campo_clave_tablas field. Mostrar runs Validaciones, then ArmarCondicion, then an, which reads
' the condiciones string that ArmarCondicion has just rebuilt.
Imports System.Windows.Forms
Imports vbWindowsUI
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel


Namespace stock
''' <summary>
''' Report filter screen. The validated ranges become an SQL fragment in condiciones. Window state
''' and gradient colours live in ElriVo.xml.
''' </summary>
Partial Public Class ControlCargaAjustes
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes()
    ''' <summary>
    ''' Helper used for every table lookup, description and range check on this form.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion


    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key of the row picked in the last lookup. It is declared as String but set from numbers, so
    ''' after a reset it holds "0", and the callers' numeric comparison with 0 works through VB's
    ''' implicit conversion.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    ''' <summary>
    ''' Mirrors CheckBox1 through CheckBox1_CheckedChanged.
    ''' </summary>
    Dim fecha_ingreso As Boolean = False
    Dim ann As New Funcion.Sistema()
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names of the two gradient pickers. ColorChanged refreshes them and the Closing
    ''' handler writes them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal places for amounts in the report. DecimalMoneda sets it from the currency's
    ''' DECIMALES column and an passes it to InfControlCargaAjustes.
    ''' </summary>
    Dim canDecimales As Integer
    Dim prom_ultimo As Long
    ''' <summary>
    ''' Repaints the gradient and keeps the picker colours as Color.Name strings. Color.Name gives a
    ''' known name such as Red, or an eight-digit hex ARGB text for other colours, and that text is
    ''' what Configuraciones later hands to AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a top-left to bottom-right gradient of the two picker
    ''' colours in place of the plain back colour. The base method is not called, so nothing else is
    ''' drawn underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim backbrush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimized. The empty Catch then skips painting for that pass.
            backbrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backbrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so its GDI resources are freed even when filling
            ' fails. It stays Nothing if the constructor threw.
            If Not backbrush Is Nothing Then
                backbrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the whole surface is repainted on every
    ''' size change to stretch it to the new size.
    ''' </summary>
    Private Sub ControlCargaAjustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

#Region "configuraciones"
    ''' <summary>
    ''' Reads window state and the two gradient colours from ElriVo.xml in the folder of the
    ''' executing assembly. A missing file, or a missing configuration/Usuario element, raises an
    ''' exception here. So does an "add" node without a key or value attribute.
    ''' </summary>
    Public Sub Configuraciones()
        ' The file is looked up next to the assembly that holds this form, not in the working
        ' directory.
        Dim assem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim sPath As String = String.Empty
        sPath = assem.Location
        Dim sACname As String = sPath
        sACName = Path.GetDirectoryName(sPath)

        ' The folder and file name are joined with a backslash, so this relies on the Windows path
        ' separator.
        Dim f As New FileInfo(sACName & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(f.FullName)

        Dim Nodo As XmlNode
        ' Every child of Usuario is visited and non-add children such as XML comments are skipped.
        ' Each add node is tested against all three keys, so when a key appears twice the last one
        ' wins.
        For Each Nodo In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustes" Then

                    ' Any value other than "1" leaves the form in Normal state, so a form closed
                    ' while minimized opens as Normal.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustesColor1" Then

                    ' Stored as a colour name and read back with AColor. The saving side
                    ' must keep writing the name form.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustesColor2" Then

                    ' Uses the same name format as Color1, and AColor receives the raw attribute
                    ' text.
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next
    End Sub

#End Region


#Region "Document events"
    ''' <summary>
    ''' Mirror of Configuraciones: it loads the same file, overwrites the value attribute of the
    ''' three known keys and saves. Keys that are absent are not created, so the file must already
    ''' list them for the settings to persist.
    ''' </summary>
    Private Sub ControlCargaAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Prepare to read from the configuration file.
        Dim asby As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim spath As String = String.Empty
        spath = asby.Location
        Dim sACName As String = spath
        sACName = Path.GetDirectoryName(spath)

        Dim f As New FileInfo(sACName & "\ElriVo.xml")
        ' Create an XmlDocument object.
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(f.FullName)

        Dim Nodo As XmlNode

        For Each Nodo In xmlDoc.Item("configuration").Item("Usuario")

            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustes" Then
                    ' Only Maximized is remembered; Minimized and Normal are both stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustesColor1" Then
                    ' Written in the same name form that Configuraciones turns back into a colour
                    ' through AColor.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ControlCargaAjustesColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file, so a read-only or locked file raises an exception while the
        ' form closes.
        xmlDoc.Save(f.FullName)
    End Sub


    ' Invokes Salir procedure when Esc key is pressed anywhere
    ' in the parent form.
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)


        ' Instance used only to split the configured colours into their red, green and blue parts.
        Dim f As New Funcion.Funcion
        ' Font sizes are the configured sizes plus a quarter point. For example, a TAMANO1 of 8
        ' gives 8.25, the usual WinForms default size for Microsoft Sans Serif.
        Dim Tam1 As Single = CSng(Principal.TAMANO1 + 0.25)
        Dim Tam2 As Single = CSng(Principal.TAMANO2 + 0.25)
        Dim Tam3 As Single = CSng(Principal.TAMANO3 + 0.25)
        Dim Tam4 As Single = CSng(Principal.TAMANO4 + 0.25)
        ' The form itself gets Salir, then each direct child does. Controls nested inside a
        ' GroupBox or panel are not visited here, so they get neither Esc handling nor styling.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ctl As Control In elControl.Controls

            ' Set KeyPress handler
            AddHandler ctl.KeyPress, AddressOf Salir

            ' Matching uses the exact runtime type name, so a subclass is styled only if its own
            ' name is listed here, as TxtConta is. Text inputs, radio buttons and combo boxes get
            ' size TAMANO1 and colour CONCOLOR1.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each component goes through CByte, so a channel value outside 0 to 255 raises an
                ' OverflowException while the form loads.
                ctl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(f.ColorRed(Principal.CONCOLOR1))), CInt(CByte(f.ColorGreen(Principal.CONCOLOR1))), CInt(CByte(f.ColorBlue(Principal.CONCOLOR1))))
            End If
            ' Labels and group boxes use TAMANO2 with CONCOLOR2.
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(f.ColorRed(Principal.CONCOLOR2))), CInt(CByte(f.ColorGreen(Principal.CONCOLOR2))), CInt(CByte(f.ColorBlue(Principal.CONCOLOR2))))
            End If
            ' Check boxes share the input font size but take CONCOLOR4.
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(f.ColorRed(Principal.CONCOLOR4))), CInt(CByte(f.ColorGreen(Principal.CONCOLOR4))), CInt(CByte(f.ColorBlue(Principal.CONCOLOR4))))
            End If
            ' Buttons use TAMANO3 with CONCOLOR3.
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(f.ColorRed(Principal.CONCOLOR3))), CInt(CByte(f.ColorGreen(Principal.CONCOLOR3))), CInt(CByte(f.ColorBlue(Principal.CONCOLOR3))))
            End If
        Next
    End Sub

    ' Close the form when Esc key is pressed.
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the Esc character code. Every other key passes through untouched because e.Handled
        ' is not set here.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region


#Region "Mostrar Mensaje"
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means nothing to report, so the Validated handlers pass sentFuncion results
        ' straight in. Any other text, even one made only of spaces, opens the popup.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

#End Region

#Region "Configurar Controles"
    ''' <summary>
    ''' Resets every range box and description label, then restores the defaults: today's Hasta
    ''' date, Promedio costing and the default currency.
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
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Label3.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label23.Text = ""
        Label25.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label35.Text = ""
        Label37.Text = ""
        Label12.Text = ""
        Label15.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        ' The Hasta date is set to today before MonedaPredeterminada runs, because
        ' MonedaCotizacion looks up the exchange rate for the date in TextBox16. Swapping these
        ' steps would query the rate with an empty date.
        TextBox16.Text = Now.ToShortDateString
        ' Checking Promedio unchecks Ultimo through CheckBox2_CheckedChanged when Promedio was not
        ' already checked.
        CheckBox2.Checked = True
        MonedaPredeterminada()
        ' Drops the key from any earlier lookup.
        campo_clave_tablas = 0

    End Sub

    ''' <summary>
    ''' Captions and tooltips are set in code. The ampersands make Alt+M and Alt+L the shortcuts for
    ''' Mostrar and Limpiar.
    ''' </summary>
    Public Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label5.Text = "Hasta Sucursal"
        Label2.Text = "Desde Tipo Comprobante"
        Label7.Text = "Hasta Tipo Comprobante"
        Label6.Text = "Desde Nro Comprobante"
        Label9.Text = "Hasta Nro Comprobante"
        Label13.Text = "Desde Familia"
        Label11.Text = "Hasta Familia"
        Label8.Text = "Desde Fecha Ajuste"
        Label10.Text = "Hasta Fecha Ajuste"
        Label16.Text = "Desde Concepto"
        Label20.Text = "Hasta Concepto"
        Label14.Text = "Moneda Informe"
        Label4.Text = "Cotizacion"
        CheckBox2.Text = "Promedio"
        CheckBox4.Text = "Ultimo"
        CheckBox3.Text = "TODOS"
        CheckBox1.Text = "FECHA INGRESO"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

#End Region

    ''' <summary>
    ''' Order matters here. Styling comes first, Limpiar then loads the default currency and its
    ''' rate, and Configuraciones runs last so the saved window state and colours override the
    ''' designer values. A missing ElriVo.xml makes the load fail at that last step.
    ''' </summary>
    Private Sub ControlCargaAjustes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    'Cargas de Tablas
#Region "Buscar de Tablas"

    ''' <summary>
    ''' Opens the modal lookup for one table and returns nothing directly. The result is the chosen
    ''' row key in campo_clave_tablas, or "0" when the dialog is cancelled. The table and column
    ''' names are placed in shared Principal fields before the dialog opens, so each call overwrites
    ''' the previous ones.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden_busqueda As Long = 0)

        Dim BuscarCodigo As New BuscarCodigo
        Dim ObjBusq As parametros
        campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        ' Only OK copies CodBuscar from the dialog's result; any other way of closing keeps the
        ' reset value.
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            ObjBusq = BuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = ObjBusq.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        BuscarCodigo.Dispose()


    End Sub

#End Region

#Region "KeyDowns automaticos"

    ''' <summary>
    ''' Enter moves through the boxes in a fixed order: branch from/to, voucher type from/to,
    ''' adjustment from/to, family from/to, date from/to, concept from/to, currency, rate, then the
    ''' Mostrar button. A '*' opens the branch lookup and fills this box and Label18.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim sucursal As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' A second binding on the same property raises an ArgumentException, so the old
            ' binding is removed before binding to the new lookup result.
            TextBox1.DataBindings.Clear()
            ' The DataSet created on entry is only a placeholder. It is dropped here and replaced
            ' by the one DsRecorrerTabla returns.
            sucursal.Dispose()
            sucursal.Clear()

            sucursal = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' The box shows the NUMCODIGO column of the current row of that result's "Table".
            ' After a cancelled lookup the key passed in is "0".
            TextBox1.DataBindings.Add(New Binding("Text", sucursal, "Table.NUMCODIGO"))

            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' A description of "0" is shown as blank.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If

            ' Marking the key handled keeps the '*' out of the text box.
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same steps as TextBox1_KeyPress for the upper branch bound, with its description in Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim sucursal As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            sucursal.Dispose()
            sucursal.Clear()

            sucursal = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", sucursal, "Table.NUMCODIGO"))

            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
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
    ''' Voucher type lookup on TIPOCOMPROBANTE; the description goes to Label19.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim optc As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox3.DataBindings.Clear()
            optc.Dispose()
            optc.Clear()

            optc = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", optc, "Table.NUMCODIGO"))

            Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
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
    ''' Upper voucher type bound; the description goes to Label31.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim optc As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox4.DataBindings.Clear()
            optc.Dispose()
            optc.Clear()

            optc = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", optc, "Table.NUMCODIGO"))

            Label31.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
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
    ''' Adjustment lookup on AJUSTE. The label shows the adjustment date formatted by SQL Server
    ''' CONVERT style 103, day/month/year, rather than a text description.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim rec As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("AJUSTE", "NUMAJUSTE", "CODAJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", 1)
            TextBox11.DataBindings.Clear()
            rec.Dispose()
            rec.Clear()


            rec = sentFuncion.DsRecorrerTabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", rec, "Table.NUMCODIGO"))

            Label23.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "AJUSTE", "CODAJUSTE", campo_clave_tablas, Principal.EmpCodigo)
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
    ''' Upper adjustment bound; the formatted date goes to Label35.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim rec As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("AJUSTE", "NUMAJUSTE", "CODAJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", 1)
            TextBox12.DataBindings.Clear()
            rec.Dispose()
            rec.Clear()

            rec = sentFuncion.DsRecorrerTabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", rec, "Table.NUMCODIGO"))

            Label35.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "AJUSTE", "CODAJUSTE", campo_clave_tablas, Principal.EmpCodigo)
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
    ''' Family lookup. buscar_tabla gets NUMFAMILIA as its description column and DESFAMILIA as its
    ''' number column, while Label12 is filled from DESFAMILIA.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim optc As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("FAMILIA", "NUMFAMILIA", "CODFAMILIA", "DESFAMILIA", 1)
            TextBox6.DataBindings.Clear()
            optc.Dispose()
            optc.Clear()

            optc = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", optc, "Table.NUMCODIGO"))

            Label12.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Label12.Text = "0" Then
                Label12.Text = ""
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper family bound; the description goes to Label15.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim optc As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("FAMILIA", "NUMFAMILIA", "CODFAMILIA", "DESFAMILIA", 1)
            TextBox7.DataBindings.Clear()
            optc.Dispose()
            optc.Clear()

            optc = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", optc, "Table.NUMCODIGO"))

            Label15.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Label15.Text = "0" Then
                Label15.Text = ""
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Date entry for Desde. Slashes are inserted as the user types, and '*' loads today's date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Cadena As Object
        Cadena = "/0123456789*" & Chr(8) & Chr(13) & " "
        ' Only digits, '/', '*', space, Backspace and Enter get through; every other key is set to 0
        ' and swallowed by the Handled check below.
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended when a digit arrives and the text already has 2 or 5 characters,
            ' before the digit itself is inserted. Typing 1, 5, 0, 3 gives "15/03". The check uses
            ' the whole text length, not the caret, so editing in the middle of the text can add a
            ' slash at the end.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            ' '*' replaces the text with today's short date, and KeyAscii is set to 0 so the star
            ' itself is not typed.
            If KeyAscii = 42 Then
                Mensaje("Fecha de hoy cargada como fecha desde")
                TextBox15.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same rules for the Hasta date, with Enter moving on to the concept range.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Cadena As Object
        Cadena = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
            If KeyAscii = 42 Then
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                TextBox16.Text = Now.ToShortDateString
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Allowed characters come from Principal.StringCadena; anything else is swallowed.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            ' The star is swallowed before the lookup opens. A chosen currency sets Tag to its
            ' key, the text to its number and Label3 to its description, while a cancelled lookup
            ' leaves all three as they were. The decimals and the rate are refreshed later, in
            ' TextBox5_Validated.
            If KeyAscii = 42 Then
                KeyAscii = 0
                campo_clave_tablas = 0
                buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
                If campo_clave_tablas <> 0 Then
                    TextBox5.Tag = campo_clave_tablas
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                    Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the rate jumps to Mostrar, ending the keyboard path.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

#End Region

#Region "Asignacion automatica de Teclas flechas"

    ''' <summary>
    ''' Up and Down walk the same order as Enter, and the ends wrap: Up on this first box goes to
    ''' the rate, and Down on the rate comes back here.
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
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Up from the currency goes back to the upper concept box.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to the first branch box, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

#End Region

#Region "Establecer Checking de CheckBoxs"
    ''' <summary>
    ''' Promedio and Ultimo act as one choice: each handler sets the other box to the opposite
    ''' value, so exactly one stays checked. Unchecking Promedio checks Ultimo, which raises
    ''' CheckBox4's handler. That handler sets Promedio to False, its value already, so no further
    ''' event fires and the chain stops.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            CheckBox4.Checked = False
        Else
            CheckBox4.Checked = True
        End If

    End Sub
    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
    End Sub


#End Region

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validation must pass before the condition is rebuilt. On failure condiciones keeps its
    ''' previous content and no report opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            an()
        End If
    End Sub
    ''' <summary>
    ''' Shows the adjustments of the ranges (condiciones, built by ArmarCondicion) in the report
    ''' currency, valued at the average cost when Promedio is checked, else at the last cost.
    ''' </summary>
    Private Sub an()
        Dim costoPromedio As Byte
        ' The report receives 1 for average cost and 0 for last cost.
        If CheckBox2.Checked = True Then costoPromedio = 1 Else costoPromedio = 0

        Ver = New VerInformes
        reporte = New Reportes.infControlCargaAjustes
        reporte.SetDataSource(informe.InfControlCargaAjustes(TextBox5.Tag, Label3.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text,
                                                             Label18.Text, Label30.Text, condiciones, costoPromedio))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is not modal, so several report windows can stay open at once.
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Rebuilds condiciones from scratch. For each from/to pair, both filled gives a &gt;= and
    ''' &lt;= pair, only from gives &gt;=, only to gives &lt;=, and neither adds nothing. Values are
    ''' trimmed and single quotes doubled before being quoted, so codes compare as strings: a from
    ''' of "3" with an empty to gives "AND S.NUMSUCURSAL &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Not CheckBox3.Checked Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <=  '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND T.NUMTIPOCOMPRO <=  '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.NUMAJUSTE >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND A.NUMAJUSTE <=  '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND A.NUMAJUSTE >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.NUMAJUSTE <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If

            If TextBox6.Text.Trim.Length <> 0 And TextBox7.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox6.Text.Trim.Replace("'", "''") & "' AND F.NUMFAMILIA <=  '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox7.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox6.Text.Trim.Length = 0 And TextBox7.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If

            ' Dates go in as text and the database converts them with CAST under its own date
            ' format settings. BETWEEN includes both ends.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE BETWEEN CAST('" & TextBox15.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & TextBox16.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE >= CAST('" & TextBox15.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND A.FECHAAJUSTE <= CAST('" & TextBox16.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
            End If

            ' Concept codes are filtered on C.NUMCONCEPTO, using the same three cases.
            If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCONCEPTO >= '" & TextBox8.Text.Trim.Replace("'", "''") & "' AND C.NUMCONCEPTO <=  '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND C.NUMCONCEPTO >= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox8.Text.Trim.Length = 0 And TextBox9.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCONCEPTO <= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
            End If



        End If

    End Sub

#Region "Validaciones"
    ''' <summary>
    ''' Checks run in a fixed order: branch, voucher type, adjustment, currency, rate, family, then
    ''' dates. The first failure shows its message, focuses the offending box and returns False.
    ''' Codes are compared as strings with &gt;, so a range from "9" to "10" is rejected because "9"
    ''' sorts after "10". Concept codes are checked only by their Validated handlers.
    ''' </summary>
    Function Validaciones() As Boolean
        Validaciones = True

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox5.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        If TextBox6.Text.Trim.Length <> 0 And TextBox7.Text.Trim.Length <> 0 Then
            If TextBox6.Text > TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox7.Focus()
                Return False
            End If
        End If

        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then

            ' CDate parses with the current culture. Assigning the Date back rewrites the text in
            ' short date form, so ArmarCondicion receives the normalized text.
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If

            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If

            '*****Comparo fechas************
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' Equal dates pass; only a Hasta earlier than Desde fails.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
            '*******************************
        End If


        ' Reached only when every check has passed.
        Validaciones = True

    End Function
#End Region

#Region "ValidatedAutomaticos"
    ''' <summary>
    ''' Each Validated handler shows the result of looking up the typed code's description and then
    ''' of checking the pair's order; results of "0" show nothing. Both boxes of a pair recheck the
    ''' pair, so the check runs whichever end is edited last.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label23, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label35, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label12, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox7))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label15, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox7))
    End Sub

    ''' <summary>
    ''' Normalizes the typed date when focus leaves and warns about its order or format. Focus is
    ''' put back, but the value is not rejected; the blocking check is in Validaciones.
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
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()

            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the Hasta date; equal dates are accepted.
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
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The helper's message is shown first. A filled code then refreshes the decimals and the rate
    ''' for the new currency, while an emptied box reloads the default currency.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox5, Label3, "CODMONEDA", "MONEDA", _
        "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))

        If TextBox5.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If

    End Sub


#End Region


#Region "Click del CheckBox de Fecha INicio estimado"
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            fecha_ingreso = True
        Else
            fecha_ingreso = False
        End If

    End Sub
#End Region

#Region "Monedas"
    ''' <summary>
    ''' Binds Label3 and the text and Tag of TextBox5 to the MONEDA row that Predeterminado returns,
    ''' then refreshes the decimals and the rate. Any exception is swallowed, and the Finally block
    ''' reports a missing default when TextBox5 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            ' This local DataSet hides the form's ds field.
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            'Cargo los datos en el descriptor de acceso
            TextBox5.DataBindings.Clear()
            Label3.DataBindings.Clear()

            'Carga de datos en TextBox y Label 
            Label3.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            ' DecimalMoneda reads TextBox5.Text and MonedaCotizacion reads TextBox5.Tag, so both
            ' run after the bindings are added.
            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Cotizacion1Venta rate for the currency key in TextBox5.Tag on the date in
    ''' TextBox16.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox5.Tag, TextBox16.Text)

            'Cargo los datos en el descriptor de acceso
            TxtMoneda1.DataBindings.Clear()

            ' The binding only copies the value. Removing it straight after leaves the rate as
            ' plain text the user can edit without writing back into the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch ex As Exception
            ' Errors are shown in full in a message box, and the Finally check still runs.
            MsgBox(ex.ToString)
        Finally
            ' An empty rate produces a prompt naming the date that was used.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate decimal settings. The rate box's digits follow the company setting from
    ''' DecimalPrincipal, while canDecimales for the report follows the currency's own DECIMALES
    ''' value: "0" prints without decimals, and any other value uses CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        ' The currency is looked up by its number in TextBox5.Text, not by the key in Tag.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
#End Region


    ''' <summary>
    ''' The concept boxes sit between the Hasta date and the currency in the arrow order.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Concept lookup on CONCEPTO; the description goes to Label17.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim rec As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO")
            TextBox8.DataBindings.Clear()
            rec.Dispose()
            rec.Clear()


            rec = sentFuncion.DsRecorrerTabla("NUMCONCEPTO", "CONCEPTO", "CODCONCEPTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", rec, "Table.NUMCODIGO"))

            Label17.Text = sentFuncion.Descripcion_Tabla("DESCONCEPTO", "CONCEPTO", "CODCONCEPTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label17.Text = "0" Then
                Label17.Text = ""
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper concept bound; its description goes to Label21, and Enter moves on to the currency
    ''' box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim rec As New DataSet
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 42 Then

            'Busca en las tablas
            buscar_tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO")
            TextBox9.DataBindings.Clear()
            rec.Dispose()
            rec.Clear()

            rec = sentFuncion.DsRecorrerTabla("NUMCONCEPTO", "CONCEPTO", "CODCONCEPTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", rec, "Table.NUMCODIGO"))

            Label21.Text = sentFuncion.Descripcion_Tabla("DESCONCEPTO", "CONCEPTO", "CODCONCEPTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The concept pair is checked for order only here and in TextBox9_Validated, not in
    ''' Validaciones.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label17, "NUMCONCEPTO", "CONCEPTO", "DESCONCEPTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox8, TextBox9))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMCONCEPTO", "CONCEPTO", "DESCONCEPTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox8, TextBox9))
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
