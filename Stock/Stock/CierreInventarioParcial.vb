' Closes the partial inventory for one branch and date, limited to from/to ranges of FAMILIA,
' LINEA and RUBRO codes, through SentInventario.Inventario.CierreInventarioParcialConAjustes. Load
' clears the fields and restores window state and gradient colours from the XML settings file. It
' then styles the controls, fills in the branch from SucCodigo and today's date, and looks up the
' default currency's rates; Closing writes window state and colours back to the same file. Each
' code box moves on with Enter, opens the MdBuscador search with an asterisk, and on Validated
' stores the looked-up internal code in its Tag. cmdCierre runs Validaciones, asks for
' confirmation and calls Cerrar, which sends those Tags and reports the numeric result through the
' popup in Mensaje.
Imports MetroFramework.Controls
Imports System.Data.SqlClient

Namespace stock
Partial Public Class CierreInventarioParcial
    ''' <summary>
    ''' Lookup helper used by Load, the Validated handlers, Cerrar and the currency lookups.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the close itself, called once per confirmed close from Cerrar.
    ''' </summary>
    Dim sentInventario As New SentInventario.Inventario
    Dim campo_clave_tablas As String
    Dim DesdeDiario, HastaDiario As Long
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to the settings file by the Closing
    ''' handler; as Strings they stay Nothing until ColorChanged runs.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Internal code of the default currency found by MonedaPredeterminada. A value above zero
    ''' enables the rate lookups in Load and Cerrar, and the value is passed to the close either
    ''' way.
    ''' </summary>
    Dim CodMoneda As Long
    ''' <summary>
    ''' Shows a text in the auto-hiding popup. The string "0" counts as nothing to report, so
    ''' helpers whose result is passed straight in, as in the Validated handlers, stay silent when
    ''' that is what they return.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground redraws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name is stored so Configuraciones can restore it on the next load, by name or from
        ' its hex value for a custom colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the default background. LinearGradientBrush throws when the rectangle has zero width or
    ''' height, as when the form is minimised, so errors are swallowed and the brush is disposed in
    ''' Finally on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Styles the controls and hooks Salir to each one's KeyPress so Escape closes the form from
    ''' any of them. Only direct children of elControl are visited, not controls inside containers.
    ''' The match is on the exact runtime type name, so a subclass with another name is left alone.
    ''' Each font size is the configured TAMANO value plus a quarter point.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim CONFUN As New Funcion.Funcion
        Dim Font1, Font2, Font3, Font4 As Single
        Font1 = TAMANO1 + 0.25
        Font2 = TAMANO2 + 0.25
        Font3 = TAMANO3 + 0.25
        Font4 = TAMANO4 + 0.25
        For Each UnControl As Control In elControl.Controls
            AddHandler UnControl.KeyPress, AddressOf Salir

            If UnControl.GetType().Name = "TextBox" Or UnControl.GetType().Name = "RadioButton" Or UnControl.GetType().Name = "TxtConta" Or UnControl.GetType().Name = "ComboBox" Or UnControl.GetType().Name = "TxtMoneda" Then
                UnControl.Font = New Font("Microsoft Sans Serif", Font1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each colour component is converted to Byte, so a value outside 0 to 255 throws
                ' here instead of being clamped.
                UnControl.ForeColor = Color.FromArgb(CType(CONFUN.ColorRed(CONCOLOR1), Byte), CType(CONFUN.ColorGreen(CONCOLOR1), Byte), CType(CONFUN.ColorBlue(CONCOLOR1), Byte))
            End If

            ' Load calls this after Limpiar, so for a Label or GroupBox placed directly on the
            ' form these settings replace the bold navy font and colour Limpiar set.
            If UnControl.GetType().Name = "Label" Or UnControl.GetType().Name = "GroupBox" Then
                UnControl.Font = New Font("Microsoft Sans Serif", Font2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = Color.FromArgb(CType(CONFUN.ColorRed(CONCOLOR2), Byte), CType(CONFUN.ColorGreen(CONCOLOR2), Byte), CType(CONFUN.ColorBlue(CONCOLOR2), Byte))
            End If

            ' CheckBoxes share the first font size with the text boxes but take the fourth colour.
            If UnControl.GetType().Name = "CheckBox" Then
                UnControl.Font = New Font("Microsoft Sans Serif", Font1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = Color.FromArgb(CType(CONFUN.ColorRed(CONCOLOR4), Byte), CType(CONFUN.ColorGreen(CONCOLOR4), Byte), CType(CONFUN.ColorBlue(CONCOLOR4), Byte))
            End If

            ' Buttons use the third size and the third colour.
            If UnControl.GetType().Name = "Button" Then
                UnControl.Font = New Font("Microsoft Sans Serif", Font3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                UnControl.ForeColor = Color.FromArgb(CType(CONFUN.ColorRed(CONCOLOR3), Byte), CType(CONFUN.ColorGreen(CONCOLOR3), Byte), CType(CONFUN.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads the settings file beside the running assembly and applies the add entries under
    ''' configuration/Usuario, ignoring other element names. The keys read here,
    ''' CierreInventarioGeneral and its Color1 and Color2 variants, are the same ones the Closing
    ''' handler writes back.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' el path o ubicacion
        Dim assemblyFile As String = a.Location
        ' el directorio de ubicacion
        Dim assemblyDir As String = assemblyFile

        ' obtiene el directorio desde el assembly
        assemblyDir = System.IO.Path.GetDirectoryName(assemblyFile)

        ' obtiene un objeto informacion sobre el archivo de configuracion
        Dim assemblyDirInfo As New System.IO.FileInfo(assemblyDir & "\ElriVo.xml")

        ' crea una instancia del xmldocument
        Dim XMLDom As New Xml.XmlDocument

        ' ElriVo.xml must exist beside the executing assembly with a configuration/Usuario
        ' element. A missing file or element throws out of Load, as does an add entry without a
        ' key or value attribute.
        XMLDom.Load(assemblyDirInfo.FullName)

        For Each node As Xml.XmlNode In XMLDom("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' A value of "1" maximises the form; any other value, including an empty one,
                    ' leaves it normal.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    ' Funcion.AColor converts the stored name, as recorded by ColorChanged, back
                    ' into the top-left gradient colour.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Saves the current window state and gradient colours into the entries Configuraciones reads,
    ''' then overwrites the file. The file is loaded again here rather than kept from Load, so all
    ''' other entries are written back as they are on disk at closing time.
    ''' </summary>
    Private Sub CierreInventarioGeneral_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' el path o ubicacion
        Dim assemblyFile As String = a.Location
        ' el directorio de ubicacion
        Dim assemblyDir As String = assemblyFile

        ' obtiene el directorio desde el assembly
        assemblyDir = System.IO.Path.GetDirectoryName(assemblyFile)

        ' obtiene un objeto informacion sobre el archivo de configuracion
        Dim assemblyDirInfo As New System.IO.FileInfo(assemblyDir & "\ElriVo.xml")

        ' crea una instancia del xmldocument
        Dim XMLDom As New Xml.XmlDocument

        XMLDom.Load(assemblyDirInfo.FullName)

        For Each node As Xml.XmlNode In XMLDom("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' Only the maximised state is stored as "1"; a minimised form is stored as "0"
                    ' and reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    ' Color1 and Color2 carry whatever ColorChanged last recorded.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save rewrites the whole file in place, so the assembly directory must be writable for
        ' settings to persist; otherwise the exception propagates out of this handler.
        XMLDom.Save(assemblyDirInfo.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the direct child controls by AsignarEventos. Key code 27 is Escape, which closes
    ''' the form and so runs the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds today's date as a two-digit day, two-digit month and four-digit year joined by
    ''' slashes, the form shown in TextBox4 and passed to the rate lookup and to the close.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function
    ''' <summary>
    ''' Empties the branch, date and six range boxes with their description labels, and sets the
    ''' warning texts in Label1 and Label2. The range boxes' Tags are not reset here; the Validated
    ''' handlers fill them.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & vbCrLf
        Label2.Text = Label2.Text & " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
        GroupBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        GroupBox1.ForeColor = Color.Navy
        Label1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label1.ForeColor = Color.Navy
        Label2.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label2.ForeColor = Color.Navy
    End Sub
    ''' <summary>
    ''' Limpiar must run first, or it would wipe the branch and date filled below. The date must be
    ''' in TextBox4 before MonedaPredeterminada, because the rate lookup reads it.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        ' TextBox2.Tag holds the branch's internal code, which Validaciones checks and Cerrar
        ' sends. The Text shows the branch number and Label5 its description, both looked up by
        ' that code.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Text = funFecha()
        ' The rate boxes stay hidden; they only hold the bound rates whose TxtMonedaBase values
        ' Cerrar passes on.
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        MonedaPredeterminada()
        cmdCierre.Focus()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the close button. Asterisk (42) opens the SUCURSAL search; a key other
    ''' than "0" means a row was chosen, and its number and description fill the box and Label5.
    ''' Handled stops the asterisk from being typed, and this handler leaves TextBox2.Tag as it is.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            cmdCierre.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only characters found in StringCadena get through: any other one is zeroed and marked
    ''' handled, so it never reaches the box. Enter and the asterisk are tested inside the Else
    ''' branch, so they act only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                cmdCierre.Focus()
            End If

            If Tecla = 42 Then
                ' The asterisk replaces the box with today's date from funFecha and is itself
                ' swallowed.
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha de Cierre")
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both switch between the branch and the date box. The range boxes chain on from
    ''' the date through TextBox7 to TextBox12.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The dependent-table validation receives cmdCierre, the box and Label5, and its return is
    ''' shown through Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Leaving the field empty is allowed here; Validaciones rejects an empty date at close time. A
    ''' text that is not a date only warns and takes focus back, without being cleared.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            If IsDate(TextBox4.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Performs the close with the current form values. It does not call Validaciones, so callers
    ''' other than cmdCierre_Click must check the fields first. The adjustment voucher type is
    ''' resolved by number "AJA", and the entry and exit adjustment concepts by numbers "1" and "2",
    ''' before the call.
    ''' </summary>
    Public Sub Cerrar()
        Dim Res As Long
        Dim comprobante_a_considerar As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", EmpCodigo)
        Dim concepto_ajuste_entrada As Long = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "1", EmpCodigo)
        Dim concepto_ajuste_salida As Long = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "2", EmpCodigo)

        ' Skipped when no default currency was found; the rate boxes then keep whatever they held,
        ' and CodMoneda zero is passed.
        If CodMoneda > 0 Then MonedaCotizacion()
        ' The range arguments are the Tags, the internal codes stored by the Validated handlers,
        ' not the numbers typed. The branch likewise comes from TextBox2.Tag, while the date is
        ' passed as the text in TextBox4.
        Res = sentInventario.CierreInventarioParcialConAjustes(SucCodigo, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, IpMaquina, comprobante_a_considerar, _
                                                         concepto_ajuste_entrada, concepto_ajuste_salida, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                                         TextBox7.Tag, TextBox8.Tag, TextBox9.Tag, TextBox10.Tag, TextBox11.Tag, TextBox12.Tag, False, CodMoneda)

        ' Result 0 means closed, 1 means the close failed and can be retried, and 2 means nothing
        ' was pending to close; any other value shows no message.
        Select Case Res
            Case 0
                Mensaje("Inventario Parcial cerrado correctamente")
            Case 1
                Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
            Case Else
                Exit Sub
        End Select

    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Nothing runs unless every field passes Validaciones and the user answers Yes to the
    ''' confirmation.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        If Validaciones() Then
            If MsgBox("¿Desea Cerrar el Inventario?", vbQuestion + vbYesNo, "Cierre Inventario Parcial") = vbYes Then
                Cerrar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in screen order and stops at the first failure, showing a message and
    ''' focusing that field. A range counts only when both its from and to Tags are non-zero, and
    ''' Val turns a Tag that was never set into 0. Focus goes to the first box of the pair even when
    ''' only the second is missing.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Val(TextBox2.Tag) = 0 Then
            Mensaje("Ingrese una sucursal, para Realizar el Cierre")
            TextBox2.Focus()
            Return False
        End If
        If TextBox4.Text <> "" Then
            If IsDate(TextBox4.Text) = False Then
                Mensaje("Ingrese 1 Fecha valida")
                TextBox4.Focus()
                Return False
            End If
        Else
            Mensaje("Ingrese una Fecha")
            TextBox4.Focus()
            Return False
        End If
        If (Val(TextBox7.Tag) = 0) Or (Val(TextBox8.Tag) = 0) Then
            Mensaje("Ingrese ambos parametros de familia, para Realizar el Cierre")
            TextBox7.Focus()
            Return False
        End If
        If (Val(TextBox9.Tag) = 0) Or (Val(TextBox10.Tag) = 0) Then
            Mensaje("Ingrese ambos parametros de Linea, para Realizar el Cierre")
            TextBox9.Focus()
            Return False
        End If
        If (Val(TextBox11.Tag) = 0) Or (Val(TextBox12.Tag) = 0) Then
            Mensaje("Ingrese ambos parametros de Tipo de Prenda, para Realizar el Cierre")
            TextBox11.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The lookup matches NUMMONEDA against MONEDA1, with the PRIORIDAD = 1 condition carried in
    ''' the column argument. Only a code above zero triggers the rate lookup.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        'Buscar Moneda Predeterminada
        CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD = 1 AND NUMMONEDA", MONEDA1, EmpCodigo)
        If CodMoneda > 0 Then MonedaCotizacion()
    End Sub
    ''' <summary>
    ''' Binds the two rate boxes to the Cotizacion1venta and Cotizacion2venta columns of a table
    ''' named Table in the returned DataSet. Any exception is swallowed, and the Finally block warns
    ''' whenever either box ends up empty, whatever the cause.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DTSMoneda1 As New DataSet
            ' The rates are looked up for the date in TextBox4 at this moment. This runs from the
            ' Load handler and again from Cerrar, so the rates sent match the close date.
            DTSMoneda1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, CodMoneda, TextBox4.Text)
            ' Existing bindings are cleared first because binding the Text property a second time
            ' throws, and this method also runs from Cerrar after Load.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", DTSMoneda1, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", DTSMoneda1, "Table.Cotizacion2venta"))
            ' Each box is handed its freshly bound text through TextoSQL before Cerrar reads
            ' TxtMonedaBase from it.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to the upper family bound. The asterisk opens the FAMILIA search and, when a row
    ''' is chosen, fills the number and Label19. The Tag is left for TextBox7_Validated to set when
    ''' focus leaves the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox8.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Same search as TextBox7, for the upper family bound, filling Label20; Enter moves on to the
    ''' line range.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox9.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Lower line bound: the asterisk searches LINEA and fills Label21, and Enter moves to
    ''' TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox10.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Shows the description for the typed family number in Label19 through descripcion_rango, then
    ''' stores the internal code in the Tag. The Tag, not the typed text, is what Validaciones
    ''' checks and Cerrar sends, so a zero result here blocks the close.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        TextBox7.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", TextBox7.Text, EmpCodigo)
    End Sub
    ''' <summary>
    ''' Upper family bound, handled like TextBox7 with Label20.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        TextBox8.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", TextBox8.Text, EmpCodigo)
    End Sub
    ''' <summary>
    ''' Lower line bound, described in Label21, with its code in the Tag.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        TextBox9.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", TextBox9.Text, EmpCodigo)
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Upper line bound: the asterisk searches LINEA and fills Label22, and Enter moves to the
    ''' RUBRO range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox11.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The code stored here pairs with TextBox9's for the line check in Validaciones.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        TextBox10.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", TextBox10.Text, EmpCodigo)
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Lower RUBRO bound, the range Validaciones reports as Tipo de Prenda; the asterisk searches
    ''' RUBRO and fills Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox12.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label25.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Stores the lower RUBRO code; Validaciones needs both this Tag and TextBox12's to be
    ''' non-zero.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        TextBox11.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", TextBox11.Text, EmpCodigo)
    End Sub
    ''' <summary>
    ''' Down from the last range box wraps around to the branch box at the top.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Last field: Enter goes straight to the close button instead of another box, and the asterisk
    ''' searches RUBRO and fills Label27.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            cmdCierre.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox12.Text = MdBuscador.Campo_numero_tablas
                Label27.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper RUBRO bound, described in Label27; its Tag is the last range argument passed to the
    ''' close.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        TextBox12.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", TextBox12.Text, EmpCodigo)
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub
End Class
End Namespace
