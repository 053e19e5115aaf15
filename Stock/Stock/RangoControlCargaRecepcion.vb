' A filter window for a receipt report. It collects from/to ranges for branch, document type,
' receipt number, provider and date, plus a currency and its exchange rate. Pressing '*' in a code
' box opens a lookup, whose picked key, number and description come back through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. Enter and the arrow
' keys move focus along one fixed ring of boxes. Mostrar runs Validaciones, then ArmarCondicion,
' then ControlCargaRecepcion. Option Compare Text makes every string "=" and InStr comparison in
' this file case-insensitive, which matters for the control type-name tests in AsignarEventos.
Option Compare Text
Option Explicit On
Imports System
Imports System.Data
Imports System.Drawing.Drawing2D
Imports Funcion
Namespace stock
''' <summary>
''' Filter window for the receipt entry-check report. It builds an SQL condition from the ranges
''' entered and keeps its window state and colours in ElriVo.xml.
''' </summary>
Partial Public Class RangoControlCargaRecepcion
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the SQL filter text. ArmarCondicion rebuilds it from scratch on each Mostrar click and
    ''' leaves it empty when nothing is filtered.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Color1 and Color2 hold the colour names written by ColorChanged, which the Closing handler
    ''' saves back to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal count for the chosen currency. DecimalMoneda sets it each time MonedaCotizacion
    ''' runs.
    ''' </summary>
    Dim canDecimales As Integer

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again, so the gradient is redrawn with the newly
        ' picked colours.
        Me.Refresh()
        ' Color.Name gives the known colour name when there is one, otherwise a hex ARGB string.
        ' This is the text that Closing stores.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As  _
PaintEventArgs)
        Dim brush As Brush
        Dim rect As Rectangle
        ' The brush is created inside the Try so that Finally disposes it on every path. If
        ' construction throws, for example on an empty client rectangle while the form is
        ' minimised, brush stays Nothing and the Finally test skips Dispose.
        Try
            rect = Me.ClientRectangle
            ' ForwardDiagonal runs the blend from TopLeftColor at the top-left corner to
            ' BottomRightColor at the bottom-right corner, across the whole client area.
            brush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, rect)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Every "add" node under
    ''' configuration/Usuario must carry both key and value attributes, or GetNamedItem returns
    ''' Nothing and the read throws. An unknown colour name from Color.FromName yields a colour with
    ''' all ARGB parts zero.
    ''' </summary>
    Sub Configuraciones()
        Dim ensambladoActual As System.Reflection.Assembly
        Dim ubicacion As String
        Dim rutaCodigo As String
        ensambladoActual = System.Reflection.Assembly.GetExecutingAssembly
        ubicacion = ensambladoActual.Location
        rutaCodigo = ubicacion
        ' The settings file path is the directory of the running assembly plus "\ElriVo.xml".
        ' Reading here and saving in Closing both rebuild this same path.
        rutaCodigo = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fi As New System.IO.FileInfo(rutaCodigo & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(fi.FullName)
        Dim nodos As Xml.XmlNode
        ' Only the direct children of the Usuario element are walked. A missing configuration or
        ' Usuario element makes the indexer return Nothing, and the loop then throws.
        For Each nodos In doc("configuration")("Usuario")
            If nodos.Name = "add" Then
                ' The "FacturaVenta" key holds the window state: "1" maximises the window and any
                ' other value, including an empty one, restores it to Normal.
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVenta" Then
                    If nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVentaColor1" Then
                    TopLeftColor.Color = Color.FromName(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVentaColor2" Then
                    BottomRightColor.Color = Color.FromName(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub RangoControlCargaRecepcion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient brush is sized from ClientRectangle, so a repaint is needed after every
        ' resize or the old gradient would stay stretched.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the current window state and the two colour names into the same "add" nodes that
    ''' Configuraciones reads, then saves the file. Only keys that already exist are updated;
    ''' nothing is added when a key is absent.
    ''' </summary>
    Private Sub RangoControlCargaRecepcion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensambladoActual As System.Reflection.Assembly
        Dim ubicacion As String
        Dim rutaCodigo As String
        ensambladoActual = System.Reflection.Assembly.GetExecutingAssembly
        ubicacion = ensambladoActual.Location
        rutaCodigo = ubicacion
        rutaCodigo = System.IO.Path.GetDirectoryName(ubicacion)
        Dim fi As New System.IO.FileInfo(rutaCodigo & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(fi.FullName)
        Dim nodos As Xml.XmlNode
        ' The walk mirrors Configuraciones node for node, so both methods keep to the same key
        ' names.
        For Each nodos In doc("configuration")("Usuario")
            If nodos.Name = "add" Then
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVenta" Then
                    ' Maximized is stored as "1" and every other state as "0". A form closed while
                    ' minimised therefore opens Normal next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVentaColor1" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "FacturaVentaColor2" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The save overwrites the whole file with the loaded document plus the changed values.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Wires Escape-to-close onto the form and styles its controls by type name. Only the direct
    ''' children of elControl are visited, so controls nested inside a GroupBox or panel keep their
    ''' designer font and colour and get no Salir handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColor As New Funcion.Funcion
        ' TAMANO values are converted to Double, raised by a quarter point, then narrowed to
        ' Single for the Font size. For example, TAMANO1 of 8 gives 8.25 points.
        Dim tam1 As Single = CDbl(TAMANO1) + 0.25
        Dim tam2 As Single = CDbl(TAMANO2) + 0.25
        Dim tam3 As Single = CDbl(TAMANO3) + 0.25
        Dim tam4 As Single = CDbl(TAMANO4) + 0.25
        Dim otroControl As Control
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each otroControl In elControl.Controls
            AddHandler otroControl.KeyPress, AddressOf Salir
            ' The type-name tests use the runtime class name only, so subclasses with other names
            ' are skipped. Several If blocks can match one control, and the last one to match
            ' wins.
            If otroControl.GetType.Name = "TextBox" Or otroControl.GetType.Name = "RadioButton" _
            Or otroControl.GetType.Name = "TxtConta" Or otroControl.GetType.Name = "ComboBox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each colour part goes through CByte, so a value outside 0 to 255 raises an
                ' OverflowException here and stops the styling.
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR1))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR1))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR1))))
            End If
            If otroControl.GetType.Name = "Label" Or otroControl.GetType.Name = "GroupBox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR2))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR2))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR2))))
            End If
            If otroControl.GetType.Name = "CheckBox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR4))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR4))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR4))))
            End If
            If otroControl.GetType.Name = "Button" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR3))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR3))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR3))))
            End If
            If otroControl.GetType.Name = "TxtMoneda" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR3))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR3))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR3))))
            End If
            ' Under Option Compare Text, "Combobox" equals "ComboBox". A ComboBox therefore first
            ' gets tam1 and CONCOLOR1 above, then is overwritten here with tam3 and CONCOLOR3.
            If otroControl.GetType.Name = "Combobox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(CInt(CByte(funcionColor.ColorRed(CONCOLOR3))), CInt(CByte(funcionColor.ColorGreen(CONCOLOR3))), CInt(CByte(funcionColor.ColorBlue(CONCOLOR3))))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc of the Escape character is 27, the same as the numeric value of Keys.Escape. Any
        ' control wired by AsignarEventos therefore closes the form on Escape.
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" is the value that means no message. The Funcion helpers whose results are passed in
        ' here can return it so that nothing pops up.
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
    ''' Resets every range box and its description label, puts today's date back into both date
    ''' boxes, and reloads the default currency. The Tag values set by lookups are not cleared, but
    ''' ArmarCondicion reads only Text.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox19.Text = ""
        TxtMoneda1.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label11.Text = ""
        ' The date boxes are cleared above and then refilled, so after Limpiar the date range is
        ' always today to today, never empty.
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString
        CheckBox1.Checked = False
        CheckBox3.Checked = False
        ' Resets the shared lookup key so that a later test for a non-zero value is not fooled by
        ' an earlier pick.
        Campo_clave_tablas = 0
        ' MonedaPredeterminada queries the database for the default currency and its rate. Because
        ' Load calls Limpiar, that query also runs when the form opens.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    Sub Texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label12.Text = "Hasta Sucursal"
        Me.Label4.Text = "Desde Tipo Comprobante"
        Me.Label16.Text = "Hasta Tipo Comprobante"
        Me.Label6.Text = "Desde Nro Comprobante"
        Me.Label17.Text = "Hasta Nro Comprobante"
        Me.Label3.Text = "Desde Proveedor"
        Me.Label2.Text = "Hasta Proveedor"
        Me.Label8.Text = "Desde Fecha"
        Me.Label24.Text = "Hasta Fecha"
        Me.Label38.Text = "Moneda"
        Me.Label39.Text = "Cotización"
        Me.CheckBox1.Text = "FECHA GRABACION"
        Me.CheckBox3.Text = "TODOS"
        Me.CheckBox1.Visible = False
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' AsignarEventos runs first so fonts and colours are set before texts and settings.
    ''' Configuraciones runs last and throws from Load if ElriVo.xml cannot be read.
    ''' </summary>
    Private Sub RangoControlCargaRecepcion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        ' Limpiar runs before Texto and Configuraciones, so the default currency and today's dates
        ' are already loaded when the captions are set.
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Opens a BuscarCodigo dialog for one table. Campo_clave_tablas is 0 after a cancel, or the
    ''' picked key after OK. The shared CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus
    ''' values are set before ShowDialog so that they describe the table being searched.
    ''' </summary>
    Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim Buscar As New BuscarCodigo

        Dim sentFuncion As New Funcion.Funcion
        ' Starting from 0 lets callers treat 0 as "nothing picked", whether the dialog was
        ' cancelled or never returned OK.
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Buscar.Text = nombre_tabla
        Buscar.ShowDialog()
        If Buscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros

            resultado = Buscar.ResultadoBusqueda
            ' Only the key is copied back here; the dialog is disposed right after, so the result
            ' must be read before Dispose.
            Campo_clave_tablas = resultado.CodBuscar
        End If
        Buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves focus to the "hasta" branch box. '*' opens the branch lookup; a non-zero key
    ''' fills the Tag with the key, the Text with the branch number and Label18 with its
    ''' description.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()
        End If
        ' 42 is the '*' character. It is the lookup trigger in every code box of this form.
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Setting Tecla to 0 marks the key as handled below, so the '*' is never typed into
            ' the box, whether or not a row was picked.
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as TextBox1, for the "hasta" branch; Enter moves on to the "desde" document
    ''' type. The description goes to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Provider lookup. The description shown is the trimmed surname and first name joined by a
    ''' space. Enter moves to the "hasta" provider.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox4.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "Hasta" provider lookup; Enter moves on to the "desde" date, which is where the date part of
    ''' the Enter ring begins.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox15.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Document type lookup for the "desde" side; the picked description goes to Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox8.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Document type lookup for the "hasta" side; Enter continues to the receipt number range.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox11.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Receipt lookup. The description shown is the receipt date, formatted by CONVERT style 103 as
    ''' day/month/year.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox12.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("COMPRASRECEPCION", "CONVERT(VARCHAR(10), FECHARECEPCION, 103)", "CODRECEPCION", "NUMRECEPCION", "Buscar Recepción", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "Hasta" receipt lookup. Enter jumps back to the provider boxes, following the ring 1, 2, 7,
    ''' 8, 11, 12, 3, 4, 15, 16, 19, then TxtMoneda1.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox3.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("COMPRASRECEPCION", "CONVERT(VARCHAR(10), FECHARECEPCION, 103)", "CODRECEPCION", "NUMRECEPCION", "Buscar Recepción", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs before the key's character is inserted. Any accepted key other than Backspace, Enter
    ''' and '/', space and '*' included, appends "/" when the text is 2 or 5 characters long. Typing
    ''' 01012024 therefore becomes 01/01/2024, which fits MaxLength 10.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim caracteresvalidos
        caracteresvalidos = "/0123456789*" & Chr(8) & Chr(13) & " "
        ' InStr returns 0 when the typed character is not in the allowed set. Letters, for
        ' example, are rejected by setting Tecla to 0, which cancels the key.
        If InStr(caracteresvalidos, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            ' Only digit keys add the separator, and the separator goes in before the digit itself
            ' is inserted. With "01" already typed, the next digit "0" turns the text into "01/"
            ' and then "01/0".
            If Tecla >= 48 And Tecla <= 57 Then
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    TextBox15.AppendText("/")
                End If
            End If
            If Tecla = 13 Then
                TextBox16.Focus()
            End If
            If Tecla = 42 Then
                ' '*' replaces whatever was typed with today's short date and cancels the star
                ' itself.
                TextBox15.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha desde")
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same date-typing rules as TextBox15, for the "hasta" date. Enter moves on to the currency
    ''' box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim caracteresvalidos
        caracteresvalidos = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(caracteresvalidos, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            If Tecla >= 48 And Tecla <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            If Tecla = 13 Then
                TextBox19.Focus()
            End If
            ' The rate lookup in MonedaCotizacion uses this "hasta" date, so changing it here
            ' changes the date whose rate is fetched when the currency is next validated.
            If Tecla = 42 Then
                TextBox16.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha hasta")
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency code box. It accepts letters, including Spanish accented ones, digits and a few
    ''' symbols. '*' opens the currency lookup.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim caracteresvalidos
        caracteresvalidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(caracteresvalidos, Chr(Tecla), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda1.Focus()
            End If
            If Tecla = 42 Then
                ' Tecla is cleared before the lookup, so the star is cancelled even when the
                ' dialog returns nothing.
                Tecla = 0
                Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The rate box moves to the Mostrar button on Enter. Unlike the other boxes, no character is
    ''' filtered or cancelled here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows follow the same ring as Enter. Up from the first branch box wraps to the
    ''' rate box, and Down from the rate box wraps back to TextBox1.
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
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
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
                TextBox19.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones must run first: it rewrites the date boxes into a parsed date form, which
        ' ArmarCondicion then copies into the SQL text. When validation fails, condiciones keeps
        ' its previous value and nothing else runs.
        If Validaciones() = True Then
            ArmarCondicion()
            ControlCargaRecepcion()
        End If
    End Sub

    ''' <summary>
    ''' Trims the box and doubles every single quote so the value stays inside the quoted SQL
    ''' literal. For example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function ValorSql(ByVal caja As TextBox) As String
        Return caja.Text.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each clause begins with "AND " and ends with a space, so clauses can be joined in any
    ''' combination. For example, branch "1" with an empty "hasta" gives "AND S.NUMSUCURSAL &gt;=
    ''' '1' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Not CheckBox3.Checked Then
            ' For each pair, the three If blocks cover both-filled, only-desde and only-hasta.
            ' Both-empty adds nothing. All codes are compared as quoted literals.
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + ValorSql(TextBox1) + "' AND S.NUMSUCURSAL <= '" + ValorSql(TextBox2) + "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + ValorSql(TextBox1) + "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + ValorSql(TextBox2) + "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" + ValorSql(TextBox3) + "' AND P.NUMPROVEEDOR <= '" + ValorSql(TextBox4) + "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" + ValorSql(TextBox3) + "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.NUMPROVEEDOR <= '" + ValorSql(TextBox4) + "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + ValorSql(TextBox7) + "' AND T.NUMTIPOCOMPRO <= '" + ValorSql(TextBox8) + "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + ValorSql(TextBox7) + "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND T.NUMTIPOCOMPRO <= '" + ValorSql(TextBox8) + "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND CR.NUMRECEPCION >= '" + ValorSql(TextBox11) + "' AND CR.NUMRECEPCION <= '" + ValorSql(TextBox12) + "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND CR.NUMRECEPCION >= '" + ValorSql(TextBox11) + "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND CR.NUMRECEPCION <= '" + ValorSql(TextBox12) + "' "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' The dates are sent as the text in the boxes and cast by the server. A range of
                ' today to today covers only times equal to midnight at both ends of the BETWEEN.
                condiciones = condiciones + "AND CR.FECHARECEPCION BETWEEN CAST('" + ValorSql(TextBox15) + "' AS DATETIME) AND CAST('" + ValorSql(TextBox16) + "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND CR.FECHARECEPCION >= CAST('" + ValorSql(TextBox15) + "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND CR.FECHARECEPCION <= CAST('" + ValorSql(TextBox16) + "' AS DATETIME) "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the branch, document type and date ranges are checked here. Branch and type codes are
    ''' compared through Val, so "9" to "10" passes. Dates are rewritten through
    ''' CDate, so the boxes end up in the current culture's date form before ArmarCondicion reads
    ''' them.
    ''' </summary>
    Function Validaciones() As Boolean
        ' Val reads the leading number and gives 0 for text that does not start with one. A
        ' non-numeric "hasta" box therefore passes whenever "desde" is also non-numeric or 0.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        ' Receipt number and provider ranges are not compared here. Only the Validated handlers
        ' check those pairs, through validacion_rango_informe.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If Not TextBox15.Text.Trim = "" Then
                Try
                    ' A parse failure shows the message, puts focus back on the bad box and stops
                    ' validation before the "hasta" box is touched.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                End Try
            End If
            If Not TextBox16.Text.Trim = "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            ' This comparison runs only after both boxes have parsed. For example, 10/01/2024 to
            ' 05/01/2024 fails, with focus set on the "hasta" box.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The lookup text is refreshed first, then the pair is re-checked. Each helper's result is
        ' shown only when it differs from "0".
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        ' Both boxes of the pair are passed, so the range check runs again when either end
        ' changes.
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label9, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label10, "NUMRECEPCION", "COMPRASRECEPCION", "CONVERT(VARCHAR(10), FECHARECEPCION, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label7, "NUMRECEPCION", "COMPRASRECEPCION", "CONVERT(VARCHAR(10), FECHARECEPCION, 103)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Normalises the "desde" date when focus leaves. On a reversed range or a bad date, focus is
    ''' sent back, but the text is not cleared.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If Me.TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    ' This compares against TextBox16 as it stands, so an unparsable "hasta" date
                    ' lands in the Catch and reports a bad date even though this box is valid.
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox15.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Leaving the "hasta" date empty is not allowed to stand: the Else branch fills in today.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If Me.TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox16.Focus()
            End Try
        Else
            ' Because of this, the only-desde date clause in ArmarCondicion is used only when
            ' TextBox16 is empty at click time without having been validated.
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' Looks up the typed currency code against MONEDA and its description. A blank box then
        ' falls back to the default currency, and a filled one refetches the rate.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If Not TextBox19.Text.Trim = "" Then
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If

    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim Ds As New DataSet
            ' Predeterminado returns a DataSet whose first table is named "Table"; the binding
            ' paths below depend on that name.
            Ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first, because adding a second binding for the same
            ' property of a control throws.
            TextBox19.DataBindings.Clear()
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New Binding("Text", Ds, "Table.DESMONEDA"))
            TextBox19.DataBindings.Add(New Binding("Text", Ds, "Table.NUMMONEDA"))
            ' The Tag binding carries the currency key, which MonedaCotizacion and DecimalMoneda
            ' pass on as TextBox19.Tag.
            TextBox19.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            ' The rate is fetched only after the bindings have filled TextBox19.Tag.
            MonedaCotizacion()
        Catch
        Finally
            ' Finally runs even when the query failed and the Catch hid the error, so an empty
            ' currency box always ends in this message.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Sets canDecimales for the currency before its rate is loaded.
            DecimalMoneda()
            Dim Ds As New DataSet
            ' The rate is looked up for the currency key and the "hasta" date, not the "desde"
            ' date.
            Ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding pushes the rate into Text.
            TxtMoneda1.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1Venta"))
            ' Clearing the binding right after keeps the loaded value in Text while detaching the
            ' box from the DataSet, so later typing is not written back to it.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' The message names the "hasta" date because that is the date the rate was fetched
            ' for.
            If TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub DecimalMoneda()
        ' A DECIMALES value of "0" for the currency gives 0 decimals. Any other value uses
        ' CANDECIMALESIMPORTE, whatever number the column holds.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
