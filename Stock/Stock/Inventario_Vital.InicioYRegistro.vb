' Runs the inventory-count form's screen and record lifecycle: it paints a two-colour gradient
' background, keeps those colours in ElriVo.xml beside the executable, and switches the buttons
' between browse mode and edit mode. On load, Texto sets up captions, tables and key handlers,
' then Nuevo opens a blank document. Nuevo only lets editing go on if the branch has an open
' inventory opening; otherwise it falls back to browse mode. The caption of cmdGrabar is the
' shared mode flag: Nuevo sets "&Grabar" and Modificar sets "&Grabar Mod.", and Grabar reads it to
' choose between insert and update. _Apertura, _Complementario, detInventario and CargarDatos
' carry state between these steps.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Threading.Thread
Imports System.ComponentModel
Imports System.Windows.Forms.Cursors

Namespace Stock
Partial Public Class Inventario_Vital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Attached to KeyPress in Texto. Escape cancels the edit while cmdCancelar is enabled, which
    ''' is edit mode as set by DeshabilitarBotones; Cancelar still asks for confirmation. In browse
    ''' mode Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nTecla As Short = Asc(e.KeyChar)
        If nTecla = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the settings file that sits in the executing assembly's folder and takes the gradient
    ''' colours from the "add" entries under configuration/Usuario. A key matches when it equals the
    ''' form's Name followed by "Color1" or "Color2". If no entry matches, that colour keeps its
    ''' current value.
    ''' </summary>
    Private Sub Configuraciones()

        Dim asm As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = asm.Location
        Dim cfgFile As FileInfo = _
        New FileInfo(Path.GetDirectoryName(appPath) & "\ElriVo.xml")

        Dim docXML As New XmlDocument
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        docXML.XmlResolver = Nothing
        docXML.Load(cfgFile.FullName)


        'Recorro el nodo appsettings y actualizo los datos

        Dim nodeSetting As XmlNode
        ' If configuration or Usuario is missing, the indexer yields Nothing and the loop throws,
        ' because there is no error handling here.
        For Each nodeSetting In docXML("configuration")("Usuario")
            If nodeSetting.Name = "add" Then
                ' An "add" node without a key or value attribute makes GetNamedItem return Nothing
                ' and throws.
                If nodeSetting.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodeSetting.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodeSetting.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodeSetting.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

#Region "sub Closing"
    ''' <summary>
    ''' Writes Color1 and Color2, as last stored by ColorChanged, into the matching entries and
    ''' saves the whole file on every close, even when nothing changed. Only entries that already
    ''' exist are updated; no new keys are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = asm.Location
        Dim cfgFile As FileInfo = New FileInfo(Path.GetDirectoryName(appPath) & "\ElriVo.xml")


        Dim docXML As New XmlDocument
        docXML.XmlResolver = Nothing
        docXML.Load(cfgFile.FullName)

        Dim nodeSetting As XmlNode
        For Each nodeSetting In docXML("configuration")("Usuario")

            If nodeSetting.Name = "add" Then
                If nodeSetting.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodeSetting.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodeSetting.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodeSetting.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The save overwrites the file at the same path that was loaded, so a write failure raises
        ' during closing.
        docXML.Save(cfgFile.FullName)

    End Sub
#End Region

#Region "sub Resize"
    ''' <summary>
    ''' Errors from MakeDataStyle are swallowed so that resizing never fails. Refresh then repaints
    ''' the gradient at the new client size.
    ''' </summary>
    Private Sub Inventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Me.MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
#End Region

#Region "sub ColorChanged"
    ''' <summary>
    ''' Shared by both colour pickers. The repaint shows the new gradient at once, and the colour
    ''' names are stored as strings so _Closing can write them to the XML.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the default background painting with a diagonal gradient running from TopLeftColor
    ''' to BottomRightColor across the client area. The empty Catch lets painting go on when the
    ''' brush cannot be built, for example when the client rectangle has zero width or height.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch

        Finally
            ' Finally releases the brush whether or not filling succeeded.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to an empty document: clears header and detail fields, empties
    ''' detInventario, unbinds the grid, and locks both radio buttons with Parcial selected. It also
    ''' blanks cmdGrabar's caption, so callers must set the mode caption again afterwards, as Nuevo
    ''' does.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""                  'Número_inventario 
        TextBox2.Text = ""                  'Sucursal 
        TextBox3.Text = ""                  'Comprobante 
        TextBox4.Text = ""                  'Numero 
        Fecha1.ResetText()                  'Fecha
        Fecha3.ResetText()                  'Vencimiento

        TextBox9.Text = ""                  'Lote
        TextBox10.Text = ""                 'Código 

        TextBox36.Text = ""                 'Cantidad
        TxtMoneda3.Text = ""                'Costo
        TxtMoneda4.Text = ""                'Sub Total
        TxtMoneda6.Text = ""                'Total

        TxtMoneda15.Text = ""               'Neto gravado exento
        TxtMoneda18.Text = ""               'I.V.A.

        Label1.Text = ""                    'Sucursal 
        Label20.Text = ""
        cmdGrabar.Text = ""

        ' Dropping the bindings keeps these currency boxes from following a record loaded earlier.
        ' TxtMoneda1 and TxtMoneda2 lose their bindings here, but their text is not cleared.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

        'Inicio las estructuras que contienen el detalle de la factura
        detInventario.Rows.Clear()
        dgDetalle.DataSource = Nothing
        RadioButton2.Checked = True
        TextBox2.Enabled = True
        ' EstadoDetalle is reset along with the detail structures it accompanies.
        EstadoDetalle = 0
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

        ' Runs last so that the detail-entry area is also left in its default state, including the
        ' Volcar button order.
        limpiarDetalle()
    End Sub

#Region "Limpiar Detalle"
    ''' <summary>
    ''' Clears only the line-entry fields and brings Volcar1 in front of Volcar2. It is used after
    ''' limpiar and after a deletion, and leaves the header fields alone.
    ''' </summary>
    Private Sub limpiarDetalle()

        Volcar1.BringToFront()
        Volcar2.SendToBack()

        Fecha3.ResetText()                  'Vencimiento
        TextBox36.Text = ""                 'Cantidad
        TextBox9.Text = ""                  'Lote
        TextBox10.Text = ""                 'Código
        TxtMoneda3.Text = ""                'Costo
        TxtMoneda4.Text = ""                'Sub Total
        TxtMoneda6.Text = ""                'Total

    End Sub
#End Region

#Region "sub Texto"
    ''' <summary>
    ''' One-time setup called from Load: creates the four lookup tables, sets captions (an asterisk
    ''' marks required fields), hides the internal code and tax boxes, applies bold fonts, and
    ''' attaches the key handlers. AddHandler adds a new subscription each time it runs, so running
    ''' this twice would fire Salir and Opciones twice per key.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        dtInv = New DataTable("Inv")

        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha*"

        Label8.Text = "Código*"
        Label11.Text = "Moneda*"
        Label12.Text = "Cotización"
        Label10.Text = "Cantidad"
        Label6.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label19.Text = "Vencimiento"
        Label9.Text = "Lote"
        RadioButton1.Text = "General"
        RadioButton2.Text = "Parcial"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' TextBox1 holds the stored record code that Grabar fills and Eliminar and Modificar read,
        ' so it is kept hidden rather than removed.
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        CheckBox1.Enabled = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
#End Region

#Region "sub HabilitarBotones"
    ''' <summary>
    ''' Browse mode: allows new, delete, search and record navigation, and turns off saving and
    ''' cancelling. Because cmdCancelar is off, Escape in Salir closes the form.
    ''' </summary>
    Public Sub HabilitarBotones()

        '----Función que activa los Botones una vez que se Cancela ó Graba los datos----
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True

        cmdBuscar.Enabled = True

        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        ' The Volcar and Borrar buttons only make sense while editing detail lines, so they are
        ' hidden in browse mode.
        Volcar1.Visible = False
        Volcar2.Visible = False

        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub
#End Region

#Region "sub DeshabilitarBotones"
    ''' <summary>
    ''' Edit mode, the mirror of HabilitarBotones: only saving and cancelling stay enabled, and the
    ''' detail-line buttons become visible.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        '----Función que desactiva los Botones mientras se edita un comprobante----

        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub
#End Region

#Region "sub Inventario_Load"
    ''' <summary>
    ''' Texto must run first so the tables and key handlers exist before Nuevo puts the form
    ''' straight into new-document mode.
    ''' </summary>
    Private Sub Inventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Nuevo()

    End Sub
#End Region

#Region "sub Nuevo"
    ''' <summary>
    ''' Starts a new document in this order: clear, fill the default branch (the Tag keeps the code,
    ''' the Text keeps the number, Label1 the description), then run the Validated handlers directly
    ''' with Nothing arguments so their lookup logic runs as if the user had left those fields.
    ''' After that it sets today's date and the default currency, and enters edit mode with the
    ''' insert caption.
    ''' </summary>
    Private Sub Nuevo()

        limpiar()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
        TextBox3.Text = "INV"
        TextBox3_Validated(Nothing, Nothing)
        Fecha1.Text = Now().ToShortDateString        'Fecha

        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"

        Me.DeshabilitarBotones()

        cmdGrabar.Text = "&Grabar"

        'VERIFICO QUE EXISTE UNA APERTURA
        _Apertura = funcion.ExecuteScalar("SELECT CODINVENTARIOAPERTURA FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & SucCodigo & " AND FECHAFIN IS NULL AND FECHAINICIO <= '" & Fecha1.FechaCadena & "'")

        ' Picks the message for why no opening applies. If an open opening exists but starts after
        ' the document date, its start date is shown (style 103, dd/mm/yyyy). Otherwise the latest
        ' opening's end date, if any, is reported as an existing closing. Failing both, no opening
        ' exists at all. In every case the form drops back to browse mode.
        If _Apertura = "" Then
            Dim _CierreAbierto As String
            Dim _AperturaAbierta As String
            _AperturaAbierta = funcion.ExecuteScalar("SELECT CONVERT(VARCHAR(10),FECHAINICIO,103) AS FECHAINICIO FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & SucCodigo & " AND FECHAFIN IS NULL")
            _CierreAbierto = funcion.ExecuteScalar("SELECT CONVERT(VARCHAR(10),FECHAFIN,103) AS FECHAFIN FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & SucCodigo & " ORDER BY CODINVENTARIOAPERTURA DESC")

            If _AperturaAbierta <> "" Then
                MessageBox.Show("No puede realizar un Inventario en esta Sucursal porque no se realizó una Apertura de Inventario." & vbNewLine & "Hay una Apertura con fecha " & _AperturaAbierta, "Inventario", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If _CierreAbierto <> "" Then
                    MessageBox.Show("No puede realizar un Inventario en esta Sucursal porque ya se realizó un Cierre de Inventario con fecha " & _CierreAbierto, "Inventario", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("No puede realizar un Inventario en esta Sucursal porque no se realizó una Apertura de Inventario", "Inventario", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            Cancelar_PorCierre()
        Else
            ' Zero makes Grabar use the plain insert rather than the complement insert, and the
            ' product code starts empty for the first line.
            _Complementario = 0
            _CodProducto = 0
            TextBox9.Focus()
        End If
    End Sub
#End Region

#Region "sub Modificar"
    ''' <summary>
    ''' Only switches modes after confirmation. The "&amp;Grabar Mod." caption is what sends Grabar
    ''' down the update path, and the radio buttons stay locked so the General/Parcial type of a
    ''' stored document cannot change.
    ''' </summary>
    Private Sub Modificar()

        If MsgBox("¿Desea modificar el detalle de este comprobante?", vbQuestion + vbYesNo, "Inventario") = vbYes Then
            Me.DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If

    End Sub
#End Region

#Region "sub Grabar"
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing the offending field. A
    ''' currency Tag of 0 means MonedaPredeterminada set none. Val reads only the leading numeric
    ''' part of the text, so a rate that parses to 0 is rejected.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If

        ' A document needs at least one detail line before anything is sent to sentInventario.
        If detInventario.Rows.Count = 0 Then

            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' 1 marks a General count (RadioButton1), 0 a Parcial one.
        Dim general As Integer
            If RadioButton1.Checked Then
                general = 1
            Else
                general = 0
            End If

        ' The caption decides the path: "&Grabar" inserts, and any other caption, as set by
        ' Modificar, updates the record in TextBox1.
        If cmdGrabar.Text = "&Grabar" Then

            If _Complementario = 0 Then

                ' The insert returns the new record code, or 0 on failure, and it is tied to the
                ' opening found by Nuevo through _Apertura.
                TextBox1.Text = sentInventario.Insertar_CIERRE(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, 0, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, general, detInventario, IpMaquina, CLng(_Apertura))

                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    ' The stored number is read back by code. If it differs from the one on screen
                    ' (say 15 was shown and 16 was stored), the box is updated to 16 and the
                    ' message names the new number.
                    TextBox4.Tag = funcion.Descripcion_Tabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", TextBox1.Text, EmpCodigo)
                    If TextBox4.Text <> TextBox4.Tag Then
                        TextBox4.Text = TextBox4.Tag
                        Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                    End If
                End If
            Else
                ' Same flow as the plain insert, but through the complement insert, chosen when
                ' _Complementario is not zero.
                TextBox1.Text = sentInventario.Insertar_CIERRE_Complemento(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, 0, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, general, detInventario, IpMaquina, CLng(_Apertura))
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    TextBox4.Tag = funcion.Descripcion_Tabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", TextBox1.Text, EmpCodigo)
                    If TextBox4.Text <> TextBox4.Tag Then
                        TextBox4.Text = TextBox4.Tag
                        Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                    End If
                End If

            End If
        Else
            ' Updates by the code already in TextBox1 and treats a 0 result as failure, leaving
            ' the form in edit mode.
            If sentInventario.Modificar(CLng(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, 0, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, general, detInventario, IpMaquina) = 0 Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente", WinPopup1)
        End If

        ' Reached only after a successful save. The caption test comes after HabilitarBotones: a
        ' new record is reloaded through AsignarDataBindsBuscar with its returned code, while an
        ' update only restores the insert caption.
        Me.HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(CLng(TextBox1.Text))
        End If


    End Sub
#End Region

#Region "Sub Cancelar"
    ''' <summary>
    ''' Confirms first. On yes it clears the form, returns to browse mode, and sets CargarDatos
    ''' before VerificarDatos and Ultimo run. On no the document stays in edit mode untouched.
    ''' </summary>
    Private Sub Cancelar()

        Dim Mensaje1 As String
        If MsgBox("¿Desea cancelar la operación?", vbQuestion + vbYesNo, "Inventario") = vbYes Then
            Mensaje1 = "Operación Cancelada"
            Mensaje(Mensaje1, WinPopup1)
            limpiar()
            Me.HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Ultimo()
            cmdNuevo.Focus()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The same steps as Cancelar without the confirmation, for Nuevo when no usable opening
    ''' exists.
    ''' </summary>
    Private Sub Cancelar_PorCierre()
        Dim Mensaje3 As String
        Mensaje3 = "Operación Cancelada"
        Mensaje(Mensaje3, WinPopup1)
        limpiar()
        Me.HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Ultimo()
        cmdNuevo.Focus()
    End Sub
#End Region

#Region "Sub Eliminar"
    ''' <summary>
    ''' Does nothing when no stored record is loaded, that is when TextBox1 reads as 0 or empty. A
    ''' checked CheckBox1 blocks deletion.
    ''' </summary>
    Private Sub Eliminar()

        If Val(TextBox1.Text) = 0 Then Exit Sub

        Dim general As Integer
            If RadioButton1.Checked Then
                general = 1
            Else
                general = 0
            End If

            If CheckBox1.Checked = True Then
                Mensaje("El inventario está cerrado y no se puede eliminar", WinPopup1)
            Else

                If MsgBox("¿Desea eliminar este comprobante?", vbQuestion + vbYesNo, "Inventario") = vbYes Then
                    ' The header values and the detail table are passed along with the code so
                    ' that eliminar receives the full document. A False result leaves the form as
                    ' it was.
                    If sentInventario.eliminar(Val(TextBox1.Text), TextBox2.Tag, detInventario, general, EmpCodigo, UsuCodigo, TextBox3.Tag, TextBox6.Tag, TextBox4.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena) Then
                        Mensaje("Registro eliminado correctamente", WinPopup1)
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        ' limpiar already calls limpiarDetalle, so this second call only repeats
                        ' the detail reset after VerificarDatos has run.
                        limpiarDetalle()
                    Else
                        Mensaje("El registro no se ha eliminado", WinPopup1)
                        Exit Sub
                    End If
                End If
                cmdNuevo.Focus()
            End If
    End Sub
#End Region


End Class
End Namespace
