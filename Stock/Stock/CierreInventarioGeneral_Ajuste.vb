' Form that closes the general inventory for a branch and a date, either plainly through Cerrar or
' with automatic adjustments through CerrarConAjustes. On load it clears and hides fields,
' restores the window state and gradient colours from an XML file beside the assembly, styles the
' top-level controls, fills in the branch and today's date, then binds the default currency and
' its exchange rates for that date. The close button asks for confirmation twice and passes the
' branch code held in TextBox2.Tag, the date text, the currency code and the rates to
' Inventario_Cierre, reporting its numeric result in a popup. On closing, the window state and
' colours are written back to the same XML file.
Imports QuaneRio
Imports Funcion

Namespace Stock
Partial Public Class CierreInventarioGeneral_Ajuste

    ''' <summary>
    ''' Shared helper for the table lookups, the default currency and the rate queries used
    ''' throughout the form.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Runs both close operations and returns the numeric result codes that Cerrar and
    ''' CerrarConAjustes translate into messages.
    ''' </summary>
    Private sentInventario As New Inventario_Cierre
    Private campo_clave_tablas As String
    Private DesdeDiario As Long
    Private HastaDiario As Long
    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to the XML file by the Closing
    ''' handler.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Shows a self-hiding popup. The string "0" is treated as "nothing to report", so callers can
    ''' pass a validation result straight through without showing a popup on success.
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

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again, so the gradient follows the new colour at
        ' once.
        Me.Refresh()
        ' Color.Name gives a known colour name such as SteelBlue, or hexadecimal ARGB digits for
        ' other colours. On load Funcion.AColor turns either form back into a colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The brush starts as Nothing so the Finally block can tell whether construction succeeded
        ' before disposing it.
        Dim degrade As System.Drawing.Brush = Nothing

        ' A zero-sized client area, as when the window is minimised, makes the gradient brush
        ' constructor throw. The empty Catch then leaves the background unpainted instead of
        ' failing the paint.
        Try
            ' Create the gradient paint object
            degrade = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Use it to paint the background
            e.Graphics.FillRectangle(degrade, Me.ClientRectangle)
        Catch
        Finally
            ' Don't forget to dispose the brush
            If degrade IsNot Nothing Then
                degrade.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls nested inside a
    ''' GroupBox or panel keep their designer font and colour. Type matching uses the exact runtime
    ''' class name, so a subclass with a different name is not styled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Control As Control
        Dim obj As New Funcion.Funcion

        Dim tipo1 As Single
        Dim tipo2 As Single
        Dim tipo3 As Single
        Dim tipo4 As Single

        ' Each size is the configured value plus a quarter point, so a TAMANO1 of 8 gives an
        ' 8.25-point font.
        tipo1 = CDbl(TAMANO1) + 0.25
        tipo2 = CDbl(TAMANO2) + 0.25
        tipo3 = CDbl(TAMANO3) + 0.25
        tipo4 = CDbl(TAMANO4) + 0.25

        For Each Control In elControl.Controls
            ' Every direct child gets the Esc handler, so pressing Esc closes the form whichever
            ' field has focus, alongside any KeyPress handler the control already has.
            AddHandler Control.KeyPress, AddressOf Salir
            'si el control es un textbox o combobox creamos el enlace
            If Control.GetType.Name = "TextBox" Or Control.GetType.Name = "RadioButton" Or Control.GetType.Name = "TxtConta" Or Control.GetType.Name = "ComboBox" Or Control.GetType.Name = "TxtMoneda" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tipo1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each colour component is cast to Byte, so a component outside 0 to 255 raises an
                ' overflow error.
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(obj.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(obj.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(obj.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If Control.GetType.Name = "Label" Or Control.GetType.Name = "GroupBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tipo2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(obj.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(obj.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(obj.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tipo1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(obj.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(obj.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(obj.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If Control.GetType.Name = "Button" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tipo3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(obj.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(obj.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(obj.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' This reads ElriVo.xml from the folder of the executing assembly, not the working directory.
    ''' It throws if the file, the configuration element or its Usuario child is missing. A value of
    ''' 1 maximises the window, and any other value restores it to normal.
    ''' </summary>
    Public Sub Configuraciones()
        Dim applicationAssembly As System.Reflection.Assembly
        Dim assemblyFolder As String
        Dim fileInfo As System.IO.FileInfo
        Dim Nodo As System.Xml.XmlNode 'variable nodo

        'obtenemos el assemblie que esta en ejecución perteneciente al proyecto.
        applicationAssembly = System.Reflection.Assembly.GetExecutingAssembly
        'Obtenemos el directorio de la aplicación ejecutandose
        assemblyFolder = applicationAssembly.Location
        assemblyFolder = System.IO.Path.GetDirectoryName(assemblyFolder)
        'Obtenemos la información del archivo
        fileInfo = New System.IO.FileInfo(assemblyFolder & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument() ' documento nuevo que usaremos
        ' With no resolver, loading does not fetch any external DTD or entity referenced by the
        ' file.
        doc.XmlResolver = Nothing
        doc.Load(fileInfo.FullName) 'Dig em'els a que la variable doc lean l'arxiu desde la ruta

        'Recorremos el fichero obteniendo los nodos
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' Only the exact text "1" maximises the window. Any other value, including an
                    ' empty one, gives a normal window.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If (Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1") Then
                    ' Setting the colour here fires ColorChanged when the value differs, which
                    ' also fills Color1 for the save on close.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2") Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next Nodo
    End Sub

    ''' <summary>
    ''' Reloads the file rather than keeping the document from Configuraciones, then updates only
    ''' keys that already exist. A key missing from the file is never created, so that setting is
    ''' simply not persisted.
    ''' </summary>
    Private Sub CierreInventarioGeneral_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim doc As New System.Xml.XmlDocument()
        Dim applicationAssembly As System.Reflection.Assembly
        Dim assemblyFolder As String
        Dim fileInfo As System.IO.FileInfo
        Dim Nodo As System.Xml.XmlNode 'variable nodo

        applicationAssembly = System.Reflection.Assembly.GetExecutingAssembly
        assemblyFolder = applicationAssembly.Location
        assemblyFolder = System.IO.Path.GetDirectoryName(assemblyFolder)
        fileInfo = New System.IO.FileInfo(assemblyFolder & "\ElriVo.xml")
        doc.XmlResolver = Nothing
        doc.Load(fileInfo.FullName)

        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' A minimised window is stored as "0", so the next load restores it to normal
                    ' size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1") Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2") Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next Nodo

        ' Saving rewrites the whole file with every other setting left as loaded.
        doc.Save(fileInfo.FullName) 'Grabamos el archivo.
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the ASCII code for Esc. This runs for every top-level control because
        ' AsignarEventos attaches it to each one.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then 'verifica si presiona Esc para salir del formulario.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds the current date as a zero-padded two-digit day, a two-digit month and a four-digit
    ''' year, joined by literal slashes, so the separator does not depend on the regional date
    ''' settings.
    ''' </summary>
    Private Function funFecha() As String
        'Funcion que carga una fecha determinada y setea la fecha actual.
        Dim FechaInicial As String
        FechaInicial = Format(Now, "dd")
        FechaInicial = FechaInicial & "/" & Format(Now, "MM")
        FechaInicial = FechaInicial & "/" & Format(Now, "yyyy")
        Return FechaInicial
    End Function

    ''' <summary>
    ''' Hides the currency code and both rate boxes. They are filled by data binding and are read
    ''' from code rather than edited by the user.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox6.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & vbNewLine
        Label2.Text = Label2.Text & " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
    End Sub

    ''' <summary>
    ''' The order matters. TextBox4 must hold the date before MonedaPredeterminada runs, because
    ''' MonedaCotizacion queries rates for that text, and AsignarEventos runs after Configuraciones
    ''' so that styling covers the final layout.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        ' The Tag keeps the internal branch code that the close operations use, while Text shows
        ' the branch number the user sees.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), CStr(EmpCodigo))
        'VALIDA DESCRIPCION DE SUCURSAL
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        TextBox4.Text = funFecha()
        MonedaPredeterminada()
        cmdCierre.Focus()
    End Sub
    Private Sub MonedaPredeterminada()
        'Rutina que carga la moneda predeterminada
        Dim dset As DataSet

        Try
            dset = New DataSet
            'Trae la moneda predeterminada
            dset = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Clearing first lets the method run again without error, because adding a second
            ' binding to the same property throws.
            TextBox6.DataBindings.Clear()

            ' Both bindings read the first row of the result's table named Table. The Tag carries
            ' CODMONEDA, which MonedaCotizacion and CerrarConAjustes pass on.
            TextBox6.DataBindings.Add(New Binding("Text", dset, "Table.NUMMONEDA"))

            TextBox6.DataBindings.Add(New Binding("Tag", dset, "Table.CODMONEDA"))

            'Cargar cotización predeterminada.
            MonedaCotizacion()
        Catch
        Finally
            'Si no se carga a moneda predeterminada, se muestra mensaje.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This is called from MonedaPredeterminada at load and again before the close with
    ''' adjustments, so the rates follow the date in TextBox4.
    ''' </summary>
    Private Sub MonedaCotizacion()
        'Funcion que carga el tipo de cambio
        Dim dset As DataSet

        Try

            dset = New DataSet
            ' The rates depend on both the currency code bound into TextBox6.Tag and the date
            ' typed in TextBox4.
            dset = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag(), TextBox4.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", dset, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dset, "Table.Cotizacion2venta"))

            'conversión de decimales al formato mysql, sin este proceso, el valor base se guarda con "," en lugar de "."
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            'Si no existe cotización cargada para la fecha ingresada, se muestra mensaje.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is dropped by setting KeyAscii to 0, which marks
        ' the key as handled below. Enter (13) and asterisk (42) only reach their branches if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si se presiona intro, pasamos al botón de cierre
                cmdCierre.Focus()
            End If
            If KeyAscii = 42 Then 'Verifica si presiona * para la busqueda por descripcion.

                Dim Buscar As BuscarCodigo = New BuscarCodigo
                Dim Sentencia As New Funcion.Funcion

                ' The search table and column names are assigned before the dialog is shown.
                CodigoBus = "CODSUCURSAL"
                DescripcionBus = "DESSUCURSAL"
                NumCodigoBus = "NUMSUCURSAL"
                NombretablaBus = "SUCURSAL" 'Nombre de la tabla cabecera
                Buscar.Text = "Sucursal"

                Buscar.ShowDialog()

                If Buscar.DialogResult = Windows.Forms.DialogResult.OK Then

                    Dim BusResultado As parametros = Buscar.ResultadoBusqueda
                    TextBox2.Text = BusResultado.CodBuscar
                    Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", BusResultado.CodBuscar, EmpCodigo)
                End If

                Buscar.Dispose()

                ' Marks the asterisk as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si se presiona intro, pasamos al botón de cierre
                cmdCierre.Focus()
            End If
            If KeyAscii = 42 Then 'Verifica si presiona * para cargar la fecha de hoy.
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha de Cierre")
                ' Swallows the asterisk so the freshly loaded date is not followed by a stray
                ' character.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        ' With only two input fields, both Up and Down move focus to the other one.
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox4.Focus()
            Case Is = Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox2.Focus()
            Case Is = Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        'Verifica la existencia del código ingresado.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' An empty date passes. Only non-empty text that IsDate rejects shows the message and
        ' takes focus back.
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
                Return
            End If
        End If
    End Sub

    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The button turns LightSeaGreen while the pointer moves over it and back to Black when it
        ' leaves.
        cmdSalir.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As New frmMensaje

        msg.lblMensaje.Text = "Desea Cerrar el Inventario?"

        msg.ShowDialog()

        If msg.DialogResult = DialogResult.Yes Then
            Cerrar()
        End If

        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Closes without adjustments, using the branch code from TextBox2.Tag and the date as typed.
    ''' Results 0, 1 and 2 each map to a message, and any other value shows nothing.
    ''' </summary>
    Public Sub Cerrar()
        Dim Resultado As Long

        Resultado = sentInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text)

        Select Case Resultado
            Case Is = 0
                Mensaje("Inventario General cerrado correctamente")
            Case Is = 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case Is = 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")

        End Select

    End Sub
    Public Sub CerrarConAjustes()
        Dim Resultado As Long
        Dim Comprobante As Long
        Dim CodConceptoE As Long
        Dim CodConceptoS As Long

        ' The voucher type is looked up by its number "AJA", and the two concept codes by the
        ' numbers "1" and "2", all for the current company.
        Comprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", CStr(EmpCodigo))

        CodConceptoS = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "1", CStr(EmpCodigo))
        CodConceptoE = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "2", CStr(EmpCodigo))

        MonedaCotizacion()

        ' SucCodigo is the session branch and TextBox2.Tag the branch chosen on the form. Both are
        ' passed, along with the machine address, the currency code and the two base-format rates.
        Resultado = sentInventario.CierreInventarioGeneralConAjuste(SucCodigo, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, IpMaquina, Comprobante, CodConceptoS, CodConceptoE, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase)

        ' The result codes mean the same as in Cerrar, and an unlisted code shows no message.
        Select Case Resultado
            Case Is = 0
                Mensaje("Inventario General cerrado correctamente")
            Case Is = 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case Is = 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")

        End Select

    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Two confirmations are needed. The first dialog must return Yes, and then the second dialog's
    ''' TextBox19 must contain exactly "SI". Any other answer leaves the inventory untouched.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim msg As New frmMensaje
        Dim msgSINO As New frmMensajeSiNo


        msg.lblMensaje.Text = "Desea Cerrar el Inventario?"

        msg.ShowDialog()

        If msg.DialogResult = DialogResult.Yes Then
            msgSINO.Label35.Text = "ESTE CIERRE PUEDE GENERAR AJUSTES AUTOMATICOS, DESEA EJECUTAR ESTE PROCESO?"
            msgSINO.ShowDialog()
            If msgSINO.TextBox19.Text = "SI" Then
                CerrarConAjustes()
            End If
            msgSINO.Dispose()
        End If

        ' The second dialog is disposed only inside the Yes branch, while the first is always
        ' disposed.
        msg.Dispose()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
