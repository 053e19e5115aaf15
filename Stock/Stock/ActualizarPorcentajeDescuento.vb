' Windows form that asks for prices to be raised or lowered by a chosen discount percentage,
' limited to the rows that match a set of Desde/Hasta ranges: branch, product code, three product
' classification levels, unit of measure, currency and customer type. Each range box accepts only
' characters found in StringCadena, opens a lookup through Buscar_Tabla_Ultimo when '*' is typed,
' and on validation shows the matching description through Funcion.descripcion_rango and Mensaje.
' On Actualizar, Validaciones checks the order of each pair, ArmarCondicion turns the filled boxes
' into the SQL fragment kept in condicion, and ActualizarPrecio sends it to
' sentMantenimientoPrecio together with the direction, the type and the chosen discount. The
' background gradient colours are read from OndaNet.xml beside the executing assembly when the
' form loads, and written back there when it closes.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports sentMantenimientoPrecio
Imports System.Xml
Imports System.IO
Namespace stock
Partial Public Class ActualizarPorcentajeDescuento
    ''' <summary>
    ''' Data-layer object that performs the update; ActualizarPrecio is its only caller in this
    ''' form.
    ''' </summary>
    Private sentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' Form-wide helper used by the Validated handlers to look up descriptions. AsignarEventos
    ''' declares its own local instance with the same name.
    ''' </summary>
    Private Funcion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and read by ActualizarPrecio. It is rebuilt from
    ''' empty on every click, so it never carries filters from an earlier run.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Colour names kept by ColorChanged and written to OndaNet.xml by _Closing. They hold whatever
    ''' the last ColorChanged event stored.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region "COLORES"
    ''' <summary>
    ''' Repaints the background with the new gradient and records both colour names so that _Closing
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor to
    ''' BottomRightColor, in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gb As Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as can happen
        ' while the form is minimised. The empty Catch then leaves that paint pass blank instead
        ' of ending the program.
        Try
            gb = New LinearGradientBrush(Me.ClientRectangle, _
                                           TopLeftColor.Color, _
                                           BottomRightColor.Color, _
                                           LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' gb stays Nothing when the constructor throws, so it is checked before Dispose. The
            ' brush is always released, because a new one is created on every paint.
            If Not gb Is Nothing Then
                gb.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A gradient is drawn against the size of the client area, so the form repaints after a resize
    ''' to stretch it over the new area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from OndaNet.xml in the folder of the executing assembly. For
    ''' each add element under configuration/Usuario, the two colour keys set the pickers through
    ''' Color.FromName. Other keys are ignored.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Assem As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemPath As String = Assem.Location
        Dim AssemDir As String = AssemPath
        AssemDir = System.IO.Path.GetDirectoryName(AssemPath)

        Dim fichero As FileInfo = New FileInfo(AssemDir & "\OndaNet.xml")
        Dim docXml As XmlDocument = New XmlDocument
        ' Load throws if the file is missing or is not well-formed XML. Nothing here catches that,
        ' so the exception reaches _Load.
        docXml.Load(fichero.FullName)

        Dim NodoXML As XmlNode
        ' Only the child nodes of configuration/Usuario are visited. Non-add nodes, such as
        ' comments, are skipped by the Name test below.
        For Each NodoXML In docXml.Item("configuration").Item("Usuario")
            If NodoXML.Name = "add" Then
                If NodoXML.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    TopLeftColor.Color = Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    BottomRightColor.Color = Color.FromName(NodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next 'Configuraciones
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on the way out. It finds the same two keys and overwrites their
    ''' value attributes with Color1 and Color2, then saves the whole document back to the same
    ''' path.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assem As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemPath As String = Assem.Location
        Dim AssemDir As String = AssemPath
        AssemDir = System.IO.Path.GetDirectoryName(AssemPath)

        Dim fichero As FileInfo = New FileInfo(AssemDir & "\OndaNet.xml")
        Dim docXml As XmlDocument = New XmlDocument
        docXml.Load(fichero.FullName)

        Dim NodoXML As XmlNode
        For Each NodoXML In docXml.Item("configuration").Item("Usuario")
            If NodoXML.Name = "add" Then
                If NodoXML.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    NodoXML.Attributes.GetNamedItem("value").Value() = Color1
                End If
                If NodoXML.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    NodoXML.Attributes.GetNamedItem("value").Value() = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, so any other settings in OndaNet.xml are kept exactly as
        ' they were loaded.
        docXml.Save(fichero.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Closes the form when Escape (character 27) is pressed. Texto attaches it to the form's
    ''' KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim b As Short = 0
        b = Asc(e.KeyChar)
        If b = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every range box and description label and clears the shared lookup key. The Tag
    ''' values that earlier lookups placed on the boxes are left untouched.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox11.Text = ""
        Label24.Text = ""
        TextBox12.Text = ""
        Label25.Text = ""
        TextBox13.Text = ""
        Label26.Text = ""
        TextBox14.Text = ""
        Label30.Text = ""
        TextBox15.Text = ""
        Label31.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label32.Text = ""

        ' Campo_clave_tablas is shared with Buscar_Tabla_Ultimo. Setting it to zero means no
        ' lookup result is pending.
        Campo_clave_tablas = 0
        ' Restores the defaults Aumentar Precio and Porcentaje Descuento. This guarantees that
        ' ActualizarPrecio finds one button checked in each group.
        FlatRadioButton1.Checked = True
        FlatRadioButton3.Checked = True
        ' The Desde Sucursal box is the start of the Enter-key chain. From here, Enter leads
        ' through all the ranges to TextBox17 and then to the Actualizar button.
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup. The text "0" means that there is nothing to say, so the Validated
    ''' handlers can pass descripcion_rango's result straight in and stay silent when there is no
    ''' message.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the visible captions. The three classification levels take their names from
    ''' Principal.PRODUCTO1, PRODUCTO2 and PRODUCTO3, which match the FAMILIA, LINEA and RUBRO
    ''' lookups used by TextBox3 to TextBox8.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " + Principal.PRODUCTO1
        Label7.Text = "Hasta " + Principal.PRODUCTO1
        Label9.Text = "Desde " + Principal.PRODUCTO2
        Label11.Text = "Hasta " + Principal.PRODUCTO2
        Label13.Text = "Desde " + Principal.PRODUCTO3
        Label15.Text = "Hasta " + Principal.PRODUCTO3
        Label21.Text = "Desde Unidad Medida"
        Label22.Text = "Hasta Unidad Medida"
        Label23.Text = "Desde Moneda"
        Label27.Text = "Hasta Moneda"
        Label28.Text = "Desde Tipo de Cliente"
        Label29.Text = "Hasta Tipo de Cliente"
        GroupBox2.Text = "Actualizar"
        FlatRadioButton1.Text = "Aumentar Precio"
        FlatRadioButton2.Text = "Disminuir Precio"
        GroupBox1.Text = "Tipo"
        FlatRadioButton3.Text = "Porcentaje Descuento"
        FlatRadioButton4.Text = "Porcentaje"
        cmdActualizar.Text = "&Actualizar"
        cmdLimpiar.Text = "&Limpiar"
        ' Added here instead of with Handles, so Salir is attached once per load, when Texto runs
        ' from _Load.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Captions are set first, then Limpiar sets the default radio buttons and
    ''' the focus, then fonts and colours are applied, and last of all the saved gradient colours
    ''' are loaded.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Applies the configured font size and text colour by control type. Each type is matched by
    ''' the exact name returned from GetType.Name, so a subclass with a different name is not
    ''' styled. Only the direct children of elControl are visited, so controls inside a GroupBox or
    ''' Panel keep their designer settings.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        ' Each size is a configured value plus a quarter point. For example, a TAMANO1 of 8 gives
        ' an 8.25-point font for the text boxes and combos.
        Dim mediano As Single = TAMANO1 + 0.25
        Dim grande As Single = TAMANO2 + 0.25
        Dim grande2 As Single = TAMANO3 + 0.25
        Dim muy_grande As Single = TAMANO4 + 0.25
        Dim dg As Single = TAMANO5 + 0.25

        Dim controles As Control
        For Each controles In elControl.Controls
            If controles.GetType.Name = "TextBox" Or controles.GetType.Name = "Fecha" Or controles.GetType.Name = "TxtConta" Or controles.GetType.Name = "TxtMoneda" Or controles.GetType.Name = "ComboBox" Or controles.GetType.Name = "FlatComboBox" Then
                controles.Font = New Font("Microsoft Sans Serif", mediano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' Funcion.ColorRed, ColorGreen and ColorBlue split a configured colour into its
                ' channels. Each result must fit in a byte, or CByte throws.
                controles.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(CONCOLOR1)), CByte(Funcion.ColorGreen(CONCOLOR1)), CByte(Funcion.ColorBlue(CONCOLOR1)))
            End If
            If controles.GetType.Name = "Label" Or controles.GetType.Name = "GroupBox" Or controles.GetType.Name = "RadioButton" Or controles.GetType.Name = "Panel" Or controles.GetType.Name = "FlatCheckBox" Then
                controles.Font = New Font("Microsoft Sans Serif", grande, FontStyle.Regular, GraphicsUnit.Point, 0)
                controles.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(CONCOLOR2)), CByte(Funcion.ColorGreen(CONCOLOR2)), CByte(Funcion.ColorBlue(CONCOLOR2)))
            End If
            If controles.GetType.Name = "CheckBox" Then
                controles.Font = New Font("Microsoft Sans Serif", mediano, FontStyle.Regular, GraphicsUnit.Point, 0)
                controles.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(CONCOLOR4)), CByte(Funcion.ColorGreen(CONCOLOR4)), CByte(Funcion.ColorBlue(CONCOLOR4)))
            End If
            If controles.GetType.Name = "Button" Then
                controles.Font = New Font("Microsoft Sans Serif", grande2, FontStyle.Regular, GraphicsUnit.Point, 0)
                controles.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(CONCOLOR3)), CByte(Funcion.ColorGreen(CONCOLOR3)), CByte(Funcion.ColorBlue(CONCOLOR3)))
            End If
            If controles.GetType.Name = "Fecha" Then
                ' The date separator is the third character of FORMATOFECHA. For example,
                ' "dd/MM/yyyy" gives "/". A format shorter than three characters would make
                ' Substring throw.
                CType(controles, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                controles.Refresh()
            End If
            If controles.GetType.Name = "DataGrid" Then
                controles.Font = New Font("Microsoft Sans Serif", dg, FontStyle.Regular, GraphicsUnit.Point, 0)
                controles.ForeColor = Color.FromArgb(CByte(Funcion.ColorRed(CONCOLOR3)), CByte(Funcion.ColorGreen(CONCOLOR3)), CByte(Funcion.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Validaciones must pass before anything is built. ArmarCondicion has to run before
    ''' ActualizarPrecio, because the update reads the condicion field that it fills.
    ''' </summary>
    Private Sub cmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        If Validaciones() Then
            ArmarCondicion()
            ActualizarPrecio()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Key filter for Desde Producto. A character that is not in StringCadena is swallowed. Enter
    ''' moves to Hasta Producto. '*' opens the product lookup, and on a selection the key goes to
    ''' Tag, the code to Text and the description to Label2. The asterisk itself is never typed into
    ''' the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        ' b is forced to zero for a rejected character. For that reason the '*' lookup below runs
        ' only if StringCadena contains '*'.
        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox2.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "")
            ' Buscar_Tabla_Ultimo reports the selection through the shared Campo_* variables. A
            ' key other than zero means that a row was picked rather than the search being
            ' cancelled.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox1, for Hasta Producto. Enter moves on to the first
    ''' classification-level box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox3.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde box for the first classification level, which uses the FAMILIA table. The lookup title
    ''' takes the level's configured name from Principal.PRODUCTO1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox4.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta box for the FAMILIA level. Enter continues to the second level.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox5.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + Principal.PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde box for the second classification level, which uses the LINEA table and is captioned
    ''' from Principal.PRODUCTO2.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox6.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta box for the LINEA level.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox7.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + Principal.PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde box for the third classification level, which uses the RUBRO table and is captioned
    ''' from Principal.PRODUCTO3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox8.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta box for the RUBRO level. Enter skips to the unit-of-measure range (TextBox11), which
    ''' follows the RUBRO level in the key chain.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox11.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + Principal.PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub
#Region "NUMEROS"
#Region "NUMERICOS"
    ''' <summary>
    ''' Desde Sucursal. Unlike the product boxes, the Enter and '*' checks sit inside the Else
    ''' branch, but the result is the same, because a rejected character has already been zeroed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox10.Focus()
            If b = 42 Then
                'si es un asterisco
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                b = 0
            End If
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta Sucursal. Enter wraps round to Desde Producto, which continues the chain that starts
    ''' at this pair.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox1.Focus()
            If b = 42 Then
                'si es un asterisco
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                b = 0
            End If
        End If
        If b = 0 Then e.Handled = True
    End Sub

#End Region

    ''' <summary>
    ''' Filter used for an amount box. Enter goes straight to the Actualizar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then cmdActualizar.Focus()
        End If
        If b = 0 Then e.Handled = True
    End Sub
#End Region

    ''' <summary>
    ''' Up and Down arrows move between the range boxes in the same order as Enter. Setting Handled
    ''' stops the text box from also treating the key itself.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first box in the chain goes back to the last RUBRO box, and Down continues to
    ''' Hasta Sucursal.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from Hasta Sucursal wraps round to Desde Producto, matching the Enter chain.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    'Validaciones
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' After leaving a box, descripcion_rango looks up its code in the named table and column
        ' for the current company (EmpCodigo) and fills the paired label. Any message it returns
        ' is shown through Mensaje.
        Mensaje(Funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(Funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(Funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(Funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Returns False at the first pair whose Hasta value sorts below its Desde value, after showing
    ''' a message and focusing a box. Pairs with either side empty are skipped. Only the first five
    ''' pairs are checked. The values are compared as strings, not as numbers, so "10" sorts below
    ''' "9".
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so that a value stays inside the quoted SQL literal it is placed
    ''' in. For example, A'B becomes A''B.
    ''' </summary>
    Private Function Escapar(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion as a series of fragments that each begin with "AND", so the update can add
    ''' them after a WHERE clause of its own. For each pair, both values give a closed range, only
    ''' Desde gives a lower bound, and only Hasta gives an upper bound. Empty pairs add nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' The product code acts only as a prefix. For example, Desde "779" becomes
        ' RTRIM(P.CODIGOBARRA) LIKE '779%', whether or not Hasta is filled.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND RTRIM(P.CODIGOBARRA) LIKE '" + Escapar(TextBox1.Text) & "" + "%'"
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND RTRIM(P.CODIGOBARRA) LIKE '" + Escapar(TextBox1.Text) & "" + "%'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' The classification numbers are cast to numeric in SQL, so a range of 2 to 10 matches
            ' numerically even though Validaciones compares the same values as strings.
            condicion = condicion + "AND cast(F.NUMFAMILIA as numeric) >= '" + Escapar(TextBox3.Text) & "' " + "AND cast(F.NUMFAMILIA as numeric) <= '" + Escapar(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND cast(F.NUMFAMILIA as numeric) >= '" + Escapar(TextBox3.Text) + "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND cast(F.NUMFAMILIA as numeric) <= '" + Escapar(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND cast(L.NUMLINEA as numeric) >= '" + Escapar(TextBox5.Text) & "' " + "AND cast(L.NUMLINEA as numeric) <= '" + Escapar(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND cast(L.NUMLINEA as numeric) >= '" + Escapar(TextBox5.Text) + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND cast(L.NUMLINEA as numeric) <= '" + Escapar(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND cast(R.NUMRUBRO as numeric) >= '" + Escapar(TextBox7.Text) & "' " + "AND cast(R.NUMRUBRO as numeric) <= '" + Escapar(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND cast(R.NUMRUBRO as numeric) >= '" + Escapar(TextBox7.Text) + "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND cast(R.NUMRUBRO as numeric) <= '" + Escapar(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Branch numbers are compared without a cast, so this range follows the column's own
            ' type and collation.
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Escapar(TextBox9.Text) & "" + "' AND S.NUMSUCURSAL <= '" + Escapar(TextBox10.Text) & "" + "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Escapar(TextBox9.Text) + "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" + Escapar(TextBox10.Text) & "" + "' "
        End If
        ' Unit-of-measure range. Validaciones does not check the order of this pair, nor of the
        ' currency or customer-type pairs.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion + "AND cast(UM.NUMMEDIDA as numeric) >= '" + Escapar(TextBox11.Text) & "' " + "AND cast(UM.NUMMEDIDA as numeric) <= '" + Escapar(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion + "AND cast(UM.NUMMEDIDA as numeric) >= '" + Escapar(TextBox11.Text) + "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion + "AND cast(UM.NUMMEDIDA as numeric) <= '" + Escapar(TextBox12.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion + "AND M.NUMMONEDA >= '" + Escapar(TextBox13.Text) & "" + "' AND M.NUMMONEDA <= '" + Escapar(TextBox14.Text) & "" + "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion + "AND M.NUMMONEDA >= '" + Escapar(TextBox13.Text) + "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion + "AND  M.NUMMONEDA <= '" + Escapar(TextBox14.Text) & "" + "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND TC.NUMTIPOCLIENTE >= '" + Escapar(TextBox15.Text) & "" + "' AND TC.NUMTIPOCLIENTE <= '" + Escapar(TextBox16.Text) & "" + "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion + "AND TC.NUMTIPOCLIENTE >= '" + Escapar(TextBox15.Text) + "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND  TC.NUMTIPOCLIENTE <= '" + Escapar(TextBox16.Text) & "" + "' "
        End If
    End Sub

    ''' <summary>
    ''' Turns the radio buttons into codes: 0 to increase and 1 to decrease, then 0 for Porcentaje
    ''' Descuento and 1 for Porcentaje. If neither button of a group is checked, the code stays at
    ''' the Integer default of 0. Limpiar prevents this by always checking one button in each group.
    ''' </summary>
    Private Sub ActualizarPrecio()
        Dim sentidoactualizacion As Integer
        If FlatRadioButton1.Checked = True Then
            sentidoactualizacion = 0
        ElseIf FlatRadioButton2.Checked = True Then
            sentidoactualizacion = 1
        End If
        Dim tipoactualizacion As Integer
        If FlatRadioButton3.Checked = True Then
            tipoactualizacion = 0
        ElseIf FlatRadioButton4.Checked = True Then
            tipoactualizacion = 1
        End If
        ' TextBox17.Tag holds the discount key stored by the '*' lookup. Typing a value by hand
        ' does not change Tag. CANDECIMALESIMPORTE is passed through as the number of decimal
        ' places for amounts.
        If sentMantenimientoPrecio.ActualizarPorcentajeDescuento(UsuCodigo, EmpCodigo, sentidoactualizacion, tipoactualizacion, TextBox17.Tag, condicion, CANDECIMALESIMPORTE) Then
            Mensaje("Actualizaciones realizadas correctamente")
            ' On success the form is reset so that a second click cannot resend the same filters,
            ' and the focus returns to the discount box.
            Limpiar()
            TextBox17.Focus()
        Else
            Mensaje("Ha ocurrido un error al realizar las actualizaciones")
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation continues through the unit, currency and customer-type boxes in the same
    ''' order as Enter.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    ''' <summary>
    ''' Down from the last customer-type box wraps round to Desde Sucursal, closing the arrow-key
    ''' loop over all sixteen range boxes.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Desde Unidad Medida. It has the same filter and '*' lookup pattern as the other range boxes,
    ''' using the UNIDADMEDIDA table.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox12.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "")
            ' A key other than zero means that a unit was selected. Its code fills the box, and
            ' its description fills Label24.
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(Funcion.descripcion_rango(TextBox11, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Hasta Unidad Medida. Enter continues to the currency range.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox13.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde Moneda, using the MONEDA table. The selected description goes to Label26.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox14.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(Funcion.descripcion_rango(TextBox12, Label25, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo))
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(Funcion.descripcion_rango(TextBox13, Label26, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Hasta Moneda. Its description label is Label30, not the next label in sequence.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox15.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(Funcion.descripcion_rango(TextBox14, Label30, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Desde Tipo de Cliente, using the TIPOCLIENTE table.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox16.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(Funcion.descripcion_rango(TextBox15, Label31, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Hasta Tipo de Cliente. Enter moves on to the discount box, the last input before Actualizar.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then TextBox17.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(Funcion.descripcion_rango(TextBox16, Label32, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    ''' <summary>
    ''' Discount selector. The '*' lookup reads DESCUENTOPRODUCTO. Following the argument order of
    ''' the other lookups, the box shows PORCENTAJEDESCUENTO while Tag keeps CODDESCUENTO, the key
    ''' that ActualizarPrecio sends. No label is filled here. Enter moves to the Actualizar button.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim b As Short = 0
        b = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(b)) = 0 Then
            b = 0
        Else
            If b = 13 Then cmdActualizar.Focus()
        End If
        If b = 42 Then
            'si es un asterisco
            Buscar_Tabla_Ultimo("DESCUENTOPRODUCTO", "NUMDESCUENTO", "CODDESCUENTO", "PORCENTAJEDESCUENTO", "Buscar Porcentaje Descuento", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
            End If
            b = 0
        End If
        If b = 0 Then e.Handled = True
    End Sub

    Private Sub FlatRadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles FlatRadioButton3.CheckedChanged

    End Sub
End Class
End Namespace
