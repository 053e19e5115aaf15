' Drives a report form for order movements. The user picks ranges of branch, product code, product
' description (taken from the labels that the product lookups fill), supplier and order date, plus
' an order state, a sort column, a report currency and its quote. Clicking Mostrar runs
' Validaciones, then ArmarCondicion rebuilds the class fields condiciones and orden, then
' ControlOrdenCompras is called. Enter and the arrow keys move through the inputs in a fixed ring,
' "*" opens a lookup that fills a box's Text, Tag and description label, and Escape on any
' top-level control closes the form. Window state and gradient colours come from ElriVo.xml on
' Load and are written back on Closing.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class RangoMovimientoPedidoImportacion
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text rebuilt from scratch by each ArmarCondicion call: empty, or one or more
    ''' fragments that each begin with " AND ".
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Sort suffix set by ArmarCondicion: empty, or a leading comma plus a column, optionally
    ''' followed by " DESC ".
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Set from the loaded colours and by ColorChanged, and written to the settings file on closing.
    ''' </summary>
    Dim Color1 As String   'Cambiar Form
    Dim Color2 As String
    ''' <summary>
    ''' Set by DecimalMoneda from the report currency's DECIMALES column: 0 when that column reads
    ''' "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Refreshing repaints the gradient at once. The colour names are stored so that Closing can
    ''' write them to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
            BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString 'Cambiar Form
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor. Any exception while painting is caught, and the Finally block disposes the
    ''' brush when one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bsh As System.Drawing.Brush
        Try
            bsh = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bsh, Me.ClientRectangle)
        Catch
        Finally
            If Not bsh Is Nothing Then
                bsh.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Forces a full repaint on resize, because the gradient is computed from the current
    ''' ClientRectangle.
    ''' </summary>
    Private Sub RangoMovimientoOrdenCompra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml beside the executing assembly.
    ''' The file must exist and contain configuration/Usuario, and every add element there needs key
    ''' and value attributes, or this throws out of Load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim MiAss As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ubicacion As String = MiAss.Location
        Dim ensamblado As String = ubicacion
        ensamblado = System.IO.Path.GetDirectoryName(ubicacion)

        Dim archivo As New IO.FileInfo(ensamblado & "\ElriVo.xml")
        Dim elemento As XmlNode
        Dim xmldoc As New XmlDocument
        xmldoc.Load(archivo.FullName)
        ' Keys are compared under Option Compare Text, so their case is ignored. A key that is
        ' absent leaves the designer's default state or colour in place.
        For Each elemento In xmldoc("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompra" Then
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Color1 and Color2 are taken from the controls after the loop, so Closing writes back
        ' valid names even when the file had no colour keys.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Reopens the same ElriVo.xml, overwrites only the three keys this form uses, and saves the
    ''' file. A missing file or a missing configuration/Usuario node throws here, as it does on
    ''' Load.
    ''' </summary>
    Private Sub RangoMovimientoOrdenCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MiAss As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ubicacion As String = MiAss.Location
        Dim ensamblado As String = ubicacion
        ensamblado = System.IO.Path.GetDirectoryName(ubicacion)

        Dim archivo As New IO.FileInfo(ensamblado & "\ElriVo.xml")
        Dim elemento As XmlNode
        Dim xmldoc As New XmlDocument
        xmldoc.Load(archivo.FullName)
        ' Only add elements that already exist are updated; a key missing from the file is not
        ' created. Every add element needs a key attribute, or the lookup throws.
        For Each elemento In xmldoc("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompra" Then
                    ' Any state other than Maximized, minimized included, is stored as "0", so the
                    ' form reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "RangoMovimientoOrdenCompraColor2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmldoc.Save(archivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl and does not recurse, so controls nested inside
    ''' a GroupBox or panel keep their designer font and colour and get no Escape handler. A control
    ''' is matched by its exact runtime type name; a derived control whose class has a different
    ''' name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim objFuncion As New Funcion.Funcion

        ' Each configured size gets 0.25 added. Example: a TAMANO1 of 8 gives 8.25-point text
        ' boxes, radio buttons, combos and check boxes.
        Dim fuente1 As Single = TAMANO1 + 0.25
        Dim fuente2 As Single = TAMANO2 + 0.25
        Dim fuente3 As Single = TAMANO3 + 0.25
        Dim fuente4 As Single = TAMANO4 + 0.25

        Dim f As Control
        For Each f In elControl.Controls
            If f.GetType.Name = "TextBox" Or f.GetType.Name = "RadioButton" Or f.GetType.Name = "TxtConta" Or f.GetType.Name = "ComboBox" Then
                f.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                f.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR1), objFuncion.ColorGreen(Principal.CONCOLOR1), objFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If f.GetType.Name = "Label" Or f.GetType.Name = "GroupBox" Then
                f.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                f.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR2), objFuncion.ColorGreen(Principal.CONCOLOR2), objFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If f.GetType.Name = "CheckBox" Then
                f.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                f.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR4), objFuncion.ColorGreen(Principal.CONCOLOR4), objFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If f.GetType.Name = "Button" Then
                f.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                f.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR3), objFuncion.ColorGreen(Principal.CONCOLOR3), objFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
            ' Every direct child gets the handler, whatever its type, so Escape closes the form
            ' from any of them. Calling this method twice on the same container would attach the
            ' handler twice.
            AddHandler f.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Char code 27 is Escape. Other keys are left for the control's own KeyPress handlers.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then  'ESC
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" shows nothing, so callers can pass the result of a check straight in. Any
    ''' other text, an empty string included, sets up the popup with auto-show, auto-hide and the
    ''' fade effect at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Resets every criterion to its default. Combos are cleared before they are refilled so that
    ''' items are not duplicated, the Hasta date becomes today, and the default currency and its
    ''' quote are reloaded.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        Label2.Text = ""
        Label6.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label34.Text = ""

        ComboBox3.Items.Clear()
        ComboBox1.Items.Clear()
        CargarCombobox1()
        cargarcombobox3()
        ' Zero is the value the lookup handlers treat as "nothing chosen", so resetting it keeps a
        ' stale key from being applied.
        Campo_clave_tablas = 0
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' The Hasta date must be set before MonedaPredeterminada, because MonedaCotizacion looks
        ' up the quote for TextBox16's date.
        TextBox16.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips in code; the "&amp;" prefixes give Alt+M and Alt+L access
    ''' keys on the two buttons.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label10.Text = "Hasta Sucursal"
        Label4.Text = "Desde Codigo"
        Label12.Text = "Hasta Codigo"
        Label5.Text = "Desde Descripcion"
        Label13.Text = "Hasta Descripcion"
        Label3.Text = "Desde Proveedor"
        Label17.Text = "Hasta Proveedor"
        Label8.Text = "Desde Fecha Orden"
        Label19.Text = "Hasta Fecha Orden"


        Label11.Text = "Moneda Informe"
        Label7.Text = "Cotizacion"
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Order matters. Styling runs first, Limpiar then loads combos, currency and quote, and
    ''' Configuraciones runs last so the saved window state and colours override the designer
    ''' defaults.
    ''' </summary>
    Private Sub RangoMovimientoOrdenCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Publishes the table and column names through the shared Bus fields, shows BuscarCodigo
    ''' modally, and leaves the chosen row's CodBuscar in Campo_clave_tablas. On Cancel the value
    ''' stays 0. The orden parameter is not read.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim Buscar As New BuscarCodigo
        Dim parame As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        Buscar.Text = nombre_tabla
        Buscar.ShowDialog()
        ' The dialog is disposed whatever the result, so ResultadoBusqueda must be read before
        ' Dispose.
        If Buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim dt As parametros
            dt = Buscar.ResultadoBusqueda

            Campo_clave_tablas = dt.CodBuscar
        End If
        Buscar.Dispose()
    End Sub

    ''' <summary>
    ''' This is the pattern for every range box. Enter (13) moves focus forward, and "*" (42) runs a
    ''' lookup whose non-zero Campo_clave_tablas means a row was picked; the key then goes to Tag,
    ''' the visible number to Text and the description to the paired label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox2.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Forcing tecla to 0 makes the handler mark the key as handled, so the "*" itself
            ' never reaches the text box. Enter is not suppressed.
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox7.Focus()
        End If

        ' A lookup on the Hasta branch box fills Label30. Enter from here jumps to the product
        ' code boxes.
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox4.Focus()
        End If

        ' Supplier lookups pass an expression, not a column, as the description, so the label
        ' shows "surname, name" with both parts trimmed.
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox15.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product boxes search on CODIGOBARRA. TextBox7 and TextBox8 are the code range, while
    ''' TextBox9 and TextBox10 feed the description range through Label22 and Label34.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox8.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox10.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        ' Enter from the last product box goes back up to the supplier range, which continues to
        ' the date boxes.
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only "/", digits, backspace, Enter and space pass. Any other character is turned into 0 and
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        Dim Letras As Object = "/0123456789" & Chr(8) & Chr(13) & " "

        If InStr(Letras, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        End If
        ' At length 2 or 5, a digit first appends "/"; other keys, and keys
        ' rejected above, do not. Digits typed in a row therefore come out as two digits, slash, two
        ' digits, slash, then the rest, within MaxLength 10. Example: after "01", typing "0" gives
        ' "01/0".
        If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
            If tecla >= 48 And tecla <= 57 Then  'RETROCESO
                TextBox15.AppendText("/")
            End If
        End If

        If tecla = 13 Then
            TextBox16.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same character filter and auto-slash rule as the Desde date box. Enter moves on to the
    ''' currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim Letras As Object = "/0123456789" & Chr(8) & Chr(13) & " "
        If InStr(Letras, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        End If
        If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
            If tecla >= 48 And tecla <= 57 Then  'RETROCESO
                TextBox16.AppendText("/")
            End If
        End If

        If tecla = 13 Then
            TextBox13.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The currency box accepts letters (including ñ and accented vowels), digits, "/", "&amp;",
    ''' "#", "@", space and "*". Everything else is swallowed.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim Letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Letras, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        End If

        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If

        If tecla = 42 Then
            ' Here the key is reset before the lookup, so a key left by an earlier lookup
            ' elsewhere cannot be taken as a currency.
            Campo_clave_tablas = 0
            Dim ds_fill As New DataSet
            ds_fill.Clear()
            ds_fill.Dispose()
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the quote goes to the Mostrar button, which ends the Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The Up and Down arrows walk the same ring as Enter: 1, 2, 7, 8, 9, 10, 3, 4, 15, 16, 13,
    ''' TxtMoneda1, then back to 1.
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
                TextBox10.Focus()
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
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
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
    ''' <summary>
    ''' Down from the quote wraps to the first box, just as Up from TextBox1 wraps to the quote.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones must pass first. ArmarCondicion then rebuilds the condiciones and orden fields
    ''' before ControlOrdenCompras is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ControlOrdenCompras()
        End If
    End Sub
    ''' <summary>
    ''' For each Desde/Hasta pair: both filled gives BETWEEN, only Hasta gives "&lt;=", only Desde
    ''' gives "&gt;=", and neither adds nothing. Values are trimmed, quote-escaped and always
    ''' written as quoted literals. Example: TextBox1 "3" with TextBox2 empty appends " AND
    ''' S.NUMSUCURSAL &gt;='3'".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked <> True Then
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL BETWEEN '" & EscaparSql(TextBox1.Text) & "' AND '" & EscaparSql(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL <='" & EscaparSql(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >='" & EscaparSql(TextBox1.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA BETWEEN '" & EscaparSql(TextBox7.Text) & "' AND '" & EscaparSql(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA <='" & EscaparSql(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND P.CODIGOBARRA >='" & EscaparSql(TextBox7.Text) & "'"
            End If
            ' The description range uses the label text from the product lookups, not a typed
            ' value. Either bound may be missing, giving a one-sided comparison.
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND P.DESPRODUCTO >= '" & EscaparSql(Label22.Text) & "' AND P.DESPRODUCTO <= '" & EscaparSql(Label34.Text) & "'"
            End If
            If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND P.DESPRODUCTO >= '" & EscaparSql(Label22.Text) & "' "
            End If
            If Label22.Text.Trim.Length = 0 And Label34.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND P.DESPRODUCTO <= '" & EscaparSql(Label34.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR BETWEEN '" & EscaparSql(TextBox3.Text) & "' AND '" & EscaparSql(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR <='" & EscaparSql(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND PRO.NUMPROVEEDOR >='" & EscaparSql(TextBox3.Text) & "'"
            End If

            ' The date text is cast on the server. By this point Validaciones has rewritten both
            ' boxes through CDate, so they hold the client's short date format.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND OC.FECHAORDEN >= CAST('" & EscaparSql(TextBox15.Text) & "' AS DATETIME) AND OC.FECHAORDEN <= CAST('" & EscaparSql(TextBox16.Text) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND OC.FECHAORDEN >= CAST('" & EscaparSql(TextBox15.Text) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
                condiciones = condiciones + " AND OC.FECHAORDEN <= CAST('" & EscaparSql(TextBox16.Text) & "' AS DATETIME) "
            End If
        End If

        Dim codestado As Long
        Dim estado As String = ComboBox3.Text
        If estado <> "TODOS" Then
            Select Case estado
                Case "PENDIENTE" : codestado = 0
                Case "AUTORIZADO" : codestado = 2
                Case "RECHAZADO" : codestado = 3
            End Select
            condiciones = condiciones + " AND OC.ESTADO = " & codestado & " "
        End If


        ' Each value starts with a comma so it can follow an existing sort column. "NINGUNO"
        ' clears it, and text matching no case leaves orden as the previous call set it.
        Dim tipo_orden As String = ComboBox1.Text
        Select Case tipo_orden
            Case "NUMERO DE COMPROBANTE" : orden = ",NUMPEDIDOIMPORTACION"
            Case "FECHA ORDEN DE COMPRA" : orden = ",OC.FECHAORDEN"
            Case "CODIGO DE PROVEEDOR" : orden = ",NUMPROVEEDOR"
            Case "COSTO DE PRODUCTO" : orden = ",COSTO "
            Case "CANTIDAD DE PRODUCTO" : orden = ",CANTIDAD "
            Case "NINGUNO" : orden = ""
        End Select
        ' DESC is added only when a column was chosen. Example: "COSTO DE PRODUCTO" with CheckBox1
        ' checked gives ",COSTO  DESC ".
        If CheckBox1.Checked = True And orden <> "" Then
            orden = orden + " DESC "
        End If
    End Sub
    ''' <summary>
    ''' Trims, then doubles every single quote so the value stays inside one SQL string literal.
    ''' Example: " O'Neil " becomes "O''Neil".
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function
    ''' <summary>
    ''' "NINGUNO" must stay at index 5, because both the default selection here and
    ''' ComboBox1_SelectedIndexChanged rely on that position.
    ''' </summary>
    Private Sub CargarCombobox1()
        With Me.ComboBox1.Items
            .Add("NUMERO DE COMPROBANTE")
            .Add("FECHA ORDEN DE COMPRA")
            .Add("CODIGO DE PROVEEDOR")
            .Add("COSTO DE PRODUCTO")
            .Add("CANTIDAD DE PRODUCTO")
            .Add("NINGUNO")
        End With
        Me.ComboBox1.SelectedIndex = 5
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a popup, moves focus and
    ''' returns False. True is returned only when the currency and quote are both present.
    ''' </summary>
    Function Validaciones() As Boolean
        'VERIFICO LOS CAMPOS
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' When both bounds are numeric they are compared by Val; otherwise they are compared
            ' as strings under Option Compare Text, which ignores case. Example: "9" and "10" pass
            ' as numbers, while "A9" and "A10" fail, since "A9" sorts after "A10".
            If IsNumeric(TextBox1.Text) = True And IsNumeric(TextBox2.Text) = True Then 'Dos numericos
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
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) = True And IsNumeric(TextBox8.Text) = True Then 'Dos numericos
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If

        ' The description bounds are label texts, so this compares the looked-up descriptions, not
        ' anything the user typed.
        If Label22.Text.Trim.Length <> 0 And Label34.Text.Trim.Length <> 0 Then
            If IsNumeric(Label22.Text) = True And IsNumeric(Label34.Text) = True Then 'Dos numericos
                If Val(Label22.Text) > Val(Label34.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            Else
                If Label22.Text > Label34.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Label34.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox3.Text) = True And IsNumeric(TextBox4.Text) = True Then 'Dos numericos
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If

        ' Each filled date is parsed with CDate and written back in normalized form, so
        ' ArmarCondicion sends the reformatted text. The Hasta date may not be earlier than the
        ' Desde date.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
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
            'verifica fecha
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If


        ' A currency code and a quote are both required, even when no range is filled.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            Else
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Each range box asks descripcion_rango to fill its paired label from the given table and
    ''' column. The returned string goes straight to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label2, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label6, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Normalizes the Desde date when focus leaves the box and warns if it falls after an existing
    ''' Hasta date. Focus returns to this box but is not forced to stay there.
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
                Mensaje("Fecha no válida...")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' IsDate guards the Desde value, so an unparsable Desde does not send this handler to its
    ''' Catch.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Fecha no válida...")
                TextBox16.Focus()
            End Try
        Else
            ' An empty Hasta date is reset to today rather than left blank, so MonedaCotizacion
            ' always has a date to use.
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' After the currency code is validated against MONEDA, the quote is reloaded for that
    ''' currency. An emptied box falls back to the default currency.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox13, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox13.Text.Trim <> "" Then
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Binds TextBox13 (Text to NUMMONEDA, Tag to CODMONEDA) and Label9 to the first row of the
    ''' dataset returned for the default currency, chosen by the PRIORIDAD column. Errors are
    ''' caught, and the Finally block warns when no currency ends up in the box.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds_buscarmoneda As New DataSet
            ds_buscarmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first, because adding a second binding to the same
            ' property throws. Limpiar and TextBox13_Validated can both call this method
            ' repeatedly.
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", ds_buscarmoneda, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", ds_buscarmoneda, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", ds_buscarmoneda, "Table.CODMONEDA"))
            ' This runs after the Tag binding is in place, since MonedaCotizacion looks up the
            ' quote by TextBox13.Tag.
            MonedaCotizacion()
        Catch
        Finally
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the sale quote for the currency in TextBox13.Tag on the date in TextBox16, then sets
    ''' the decimal places. Errors appear in a message box, and an empty quote triggers a popup
    ''' asking for one.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim buscarCotizacion As New DataSet
            buscarCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox13.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", buscarCotizacion, "Table.Cotizacion1Venta"))
            ' The binding is removed right after it fills the text. TxtMoneda1 keeps the loaded
            ' quote but is no longer tied to the dataset, so the user can overwrite it.
            TxtMoneda1.DataBindings.Clear()
            ' Converting the text to Decimal throws when the quote is empty or not numeric, which
            ' sends the flow to the Catch and its error box.
            Dim numero As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            Call DecimalMoneda()
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts. The quote box shows 0 or CANDECIMALESIMPORTE places,
    ''' depending on DecimalPrincipal for the company, while canDecimales follows the DECIMALES
    ''' value of the chosen currency row.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox13.Tag, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The item texts must match the Select Case in ArmarCondicion exactly. Index 0 makes PENDIENTE
    ''' the default state filter.
    ''' </summary>
    Private Sub cargarcombobox3()
        Me.ComboBox3.Items.Add("PENDIENTE")
        Me.ComboBox3.Items.Add("AUTORIZADO")
        Me.ComboBox3.Items.Add("RECHAZADO")
        Me.ComboBox3.Items.Add("TODOS")
        Me.ComboBox3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The descending checkbox is disabled while "NINGUNO" (index 5) is chosen, matching
    ''' ArmarCondicion, which adds DESC only when a sort column is set.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Me.ComboBox1.SelectedIndex = 5 Then
            Me.CheckBox1.Enabled = False
        Else
            CheckBox1.Enabled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
