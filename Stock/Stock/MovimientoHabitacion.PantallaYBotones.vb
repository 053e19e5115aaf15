' Keeps the room-movement form, used to reserve or occupy rooms, in sync with its data and its
' buttons. It paints a diagonal gradient background and reads window state and gradient colors
' from ElriVo.xml next to the executing assembly on load. It writes them back to that file on
' closing. Browse mode (HabilitarBotones) and edit mode (DeshabilitarBotones) are mirror images:
' Nuevo and Modificar enter edit mode, and Grabar and Cancelar return to browse mode. The caption
' of cmdGrabar ("&Grabar", "&GrabarMod.", "&GrabarRes.") is the flag that tells Grabar and
' Cancelar which operation is in progress. Navigation reloads dtCodigo only when CargarDatos is
' set, then moves the BindingContext position and calls AsignarDataBinds.
Namespace Stock
Partial Public Class MovimientoHabitacion
    Inherits System.Windows.Forms.Form

#Region " Oculto "

#Region " Contructor de formularios "

    ''' <summary>
    ''' Repaints so the gradient shows the new color at once, and keeps the color names in Color1
    ''' and Color2, which _Closing writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient from the top-left color to the bottom-right
    ''' color; the empty Catch swallows any exception, such as the ArgumentException
    ''' LinearGradientBrush raises for a zero-size rectangle when the window is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush( _
                                                        ClientRectangle, _
                                                        TopLeftColor.Color, _
                                                        BottomRightColor.Color, _
                                                        System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            ' pincel stays Nothing when the brush constructor threw, so it is disposed only if it
            ' was actually created.
            If Not (pincel Is Nothing) Then
                pincel.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a full repaint on every resize keeps it
    ''' stretched over the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

#End Region


    ''' <summary>
    ''' Scans the add elements under configuration/Usuario for three keys built from the form's
    ''' Name; for a form named X these are X (window state), XColor1 and XColor2 (gradient colors,
    ''' parsed by AColor).
    ''' </summary>
    Private Sub Configuraciones() ' abre el archivo de configuraciones

        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Direccion As String = Ensamblado.Location
        Dim DirectorioActual As String = Direccion
        Dim origen As System.IO.FileInfo

        DirectorioActual = System.IO.Path.GetDirectoryName(Direccion)
        ' The path is built by plain concatenation with a backslash, so the file must sit in the
        ' same folder as the running assembly.
        origen = New System.IO.FileInfo(DirectorioActual & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode

        ' Load throws if the file is absent or not well-formed XML, and nothing here catches it,
        ' so the exception propagates to _Load.
        doc.Load(origen.FullName)

        ' The default indexer picks the first child element with each name; the Name test skips
        ' children that are not add elements, such as comments.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximizes; any other value, including "0", leaves
                    ' the window normal.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file and overwrites the value attribute of the
    ''' matching keys, then saves. Only add entries already present are updated and none is created,
    ''' so a key missing from the file is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Direccion As String = Ensamblado.Location
        Dim DirectorioActual As String = Direccion
        Dim origen As System.IO.FileInfo

        DirectorioActual = System.IO.Path.GetDirectoryName(Direccion)
        origen = New System.IO.FileInfo(DirectorioActual & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode

        doc.Load(origen.FullName)

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized counts as not maximized and is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' Color1 and Color2 hold whatever ColorChanged last stored.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save overwrites the settings file in place with the edited document.
        doc.Save(origen.FullName)
    End Sub

#End Region

#Region " Mantenimiento "

#Region " Rutinas "

    ''' <summary>
    ''' Browse mode: record actions and navigation are on, while Grabar and Cancelar are off until
    ''' an edit starts.
    ''' </summary>
    Private Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones; any button added to one routine needs the
    ''' opposite state in the other.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Locks the type combo, the client box and the date.
    ''' </summary>
    Private Sub DeshabilitarEncabezadoHabitacion()
        ComboBox1.Enabled = False
        TextBox2.Enabled = False
        Fecha1.Enabled = False

    End Sub

    ''' <summary>
    ''' Refetches the company's records only when CargarDatos is set, then rebinds and clears the
    ''' flag, so repeated navigation reuses dtCodigo. Grabar, Cancelar and Eliminar set CargarDatos
    ''' to True to force a reload after data changes.
    ''' </summary>
    Private Sub VerificarDatos()
        If Me.CargarDatos = True Then
            dtCodigo.Rows.Clear()
            ' The reference is replaced by the table DsRecorrerCodigo returns, so the rows cleared
            ' above belong to the previous table.
            dtCodigo = sentMovimiento.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the screen for a new record. Tags hold record keys: TextBox1.Tag is the movement key
    ''' used in the detail queries, TextBox2.Tag is the client and TextBox3.Tag is the currency.
    ''' This routine also empties the detail table and grid and puts the save button back into
    ''' insert mode.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        BloquearCabecera(False)
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox16.Tag = 0
        TextBox16.Text = ""
        ComboBox1.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda18.Text = ""
        Label2.Text = ""
        Label6.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TextBox11.Text = ""
        TextBox10.Text = ""
        Label20.Text = ""
        Label19.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda9.Text = ""
        TextBox13.Text = ""
        TextBox12.Text = ""
        TxtMoneda12.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        ' The date field is set to today's short date after ResetText, so a fresh record never
        ' starts with an empty date.
        Fecha1.Text = Now.ToShortDateString
        ' Only users of level 1 may edit TxtMoneda4.
        If UsuNivel = 1 Then
            TxtMoneda4.Enabled = True
        Else
            TxtMoneda4.Enabled = False
        End If
        ' Clearing dtDetalle, unbinding the grid and dropping its table styles means the next bind
        ' starts from an empty layout; linea and estadoDetalle are reset with it.
        dtDetalle.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        cmdGrabar.Text = "&Grabar"
        linea = 0
        estadoDetalle = 0
        ' Any exception from UnSelect, for example when no row is current, is ignored.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Creates the working tables and the detail schema before any routine fills them, sets
    ''' captions (an asterisk marks a field Grabar requires or that drives the movement), and sets
    ''' the decimals used by the numeric fields.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableDetalle()

        FlatCheckBox1.Text = "Ultimo"

        Label1.Text = "Número"
        Label3.Text = "Cliente*"

        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"

        Label7.Text = "Cotización 1"
        Label8.Text = "Cotización 2"

        Label9.Text = "Habitación*"
        Label10.Text = "Días"
        Label11.Text = "Precio"
        Label12.Text = "Importe"
        Label13.Text = "Desde*"
        Label14.Text = "Hasta*"
        Label15.Text = "Total"
        Label16.Text = "Iva"
        Label25.Text = "Tipo*"
        Label26.Text = "Tipo Movimiento*"

        Label23.Text = "Total Hora"
        Label24.Text = "Total Día"
        Panel.Visible = False
        Panel2.Visible = False
        Panel1.Visible = False
        Panel3.Visible = False
        ' Checked "Ultimo" makes _Load open on the last record instead of the first.
        FlatCheckBox1.Checked = True

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.ForeColor = Color.IndianRed

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' The two cotizations show CANDECIMALESIMPORTE decimals when the company uses decimals in
        ' its main currency, and whole numbers otherwise.
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        End If

        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

    End Sub

    ''' <summary>
    ''' Order matters: Texto creates dtCodigo and dtDetalle before Limpiar and VerificarDatos touch
    ''' them. CargarFiltro must add the combo items before Nuevo sets SelectedIndex to 1.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        CargarFiltro()
        ' Texto has just checked FlatCheckBox1, so loading normally ends on the last record.
        If FlatCheckBox1.Checked = True Then
            Ultimo()
        Else
            VerificarDatos()
        End If
        ' TextBox6 is emptied again after the first record is bound.
        TextBox6.Text = ""

    End Sub

#End Region

#Region " Eventos"

    ''' <summary>
    ''' The toolbar buttons only delegate, so the behavior lives in the maintenance routines below.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Volcar2 adds a detail line and Borrar2 removes one.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


#End Region

#Region " Opciones de Mantenimiento "

    ''' <summary>
    ''' Starts a new movement in edit mode. The number shown is the company's highest
    ''' NUMMOVIHABITACION plus one: if the highest is 41, the screen shows 42. Insertar is not given
    ''' this text.
    ''' </summary>
    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        TextBox1.Text = CStr(funcion.Maximo("NUMMOVIHABITACION", "MOVIMIENTOHABITACION WHERE CODEMPRESA = " & EmpCodigo & "") + 1)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TxtMoneda5.ReadOnly = False
        ComboBox1.Enabled = True
        ' Index 1 is "Ocupar Habitaciones", so new movements default to occupying a room.
        ComboBox1.SelectedIndex = 1

        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' The item order defines the value passed to sentMovimiento as SelectedIndex: 0 means
    ''' reservation and 1 means occupation. Calling this routine twice would duplicate the items.
    ''' </summary>
    Private Sub CargarFiltro()
        ComboBox1.Items.Add("Reservar Habitaciones")
        ComboBox1.Items.Add("Ocupar Habitaciones")
        ComboBox1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Decides whether and how the loaded movement may be edited. Invoiced movements are refused.
    ''' Users who are not level 1 cannot change an occupation, but may turn a reservation into an
    ''' occupation ("&amp;GrabarRes."). Level-1 users get a plain modification ("&amp;GrabarMod.").
    ''' </summary>
    Private Sub Modificar()
        Dim Cod As Long
        BloquearCabecera(True)

        ' The largest CODVENTA among the movement's detail lines, with nulls counted as 0: lines
        ' with CODVENTA null, 0 and 17 give 17 and block editing, while all-null lines give 0.
        Cod = sentFuncion.Maximo("ISNULL(CODVENTA, 0)", "MOVIMIENTOHABITACIONDETALLE WHERE CODMOVIHABITACION = " & Val(TextBox1.Tag) & " ")
        If Cod > 0 Then
            Dim Mensaje = "Este Movimiento no se puede modificar porque ya tiene facturas aplicadas"
            Principal.Mensaje(Mensaje, Nothing)
        Else

            If UsuNivel <> 1 Then
                If ComboBox1.SelectedIndex = 1 Then

                    MsgBox("No posee privilegios necesarios en el Sistema para modificar este Movimiento. " & _
                        "Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
                    Exit Sub
                Else

                    Dim frmMensaje As New frmMensaje
                    frmMensaje.lblMensaje.Text = "Es una Reserva de habitación." & "Desea ocupar la Habitación?"
                    frmMensaje.ShowDialog()
                    If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                        DeshabilitarBotones()
                        ' Switching the combo to occupation here is what Grabar then saves through
                        ' ModificarReserva.
                        ComboBox1.SelectedIndex = 1
                        cmdGrabar.Text = "&GrabarRes."
                        TextBox2.Focus()
                    End If
                    frmMensaje.Dispose()
                End If
            End If

            If UsuNivel = 1 Then
                Dim frmMensaje As New frmMensaje
                frmMensaje.lblMensaje.Text = "Desea modificar el movimiento de la habitación?"
                frmMensaje.ShowDialog()
                If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    DeshabilitarBotones()
                    cmdGrabar.Text = "&GrabarMod."
                End If
                frmMensaje.Dispose()
            End If

            ' The client box gets focus whether or not the user accepted the dialog.
            TextBox2.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Validates the header in order and stops at the first failure with a popup and focus on the
    ''' offending field. It then picks insert, modify or reservation change from the cmdGrabar
    ''' caption, and on success returns to browse mode and reloads.
    ''' </summary>
    Private Sub Grabar()

        If TextBox1.Text.Trim = String.Empty Then
            Dim dt As String = "Ingrese un Número"
            Principal.Mensaje(dt, WinPopup1)
            Exit Sub
        End If

        If TextBox2.Text.Trim = String.Empty Then
            Dim ex As String = "Ingrese un Cliente"
            Principal.Mensaje(ex, WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = String.Empty Then
            Dim ey As String = "Ingrese una fecha"
            Principal.Mensaje(ey, WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If TextBox3.Text.Trim = String.Empty Then
            Dim fn As String = "Ingrese una Moneda"
            Principal.Mensaje(fn, WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda1.Text) Then
            Dim fo As String = "Ingrese una cotización"
            Principal.Mensaje(fo, WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' The cotization must be numeric and not zero: "0", "0.00" or "0,0" (depending on culture)
        ' all stop the save here.
        If Convert.ToDouble(CDec(TxtMoneda1.Text)) = "0" Then
            Dim fp As String = "Ingrese una cotización"
            Principal.Mensaje(fp, WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda2.Text) Then
            Dim fq As String = "Ingrese una cotización"
            Principal.Mensaje(fq, WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Convert.ToDouble(CDec(TxtMoneda2.Text)) = "0" Then
            Dim fr As String = "Ingrese una cotización"
            Principal.Mensaje(fr, WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        ' With no detail lines nothing is saved; a new detail line is opened so the user can fill
        ' it, and the form stays in edit mode.
        If dtDetalle.Rows.Count = 0 Then

            Dim fs As String = "Ingrese el detalle de Movimientos"
            Principal.Mensaje(fs, WinPopup1)

            'volcar algo en el detalle..
            Me.AgregarNuevoDetalle()
            Exit Sub
        End If

        ' The captions must match those set in Texto, Limpiar and Modificar exactly, including the
        ' ampersand; any other caption saves nothing but still falls through to browse mode below.
        If cmdGrabar.Text = "&Grabar" Then

            ' Only the insert passes SucCodigo. On failure, Exit Sub leaves the form in edit mode
            ' so the user can correct the data and retry.
            If sentMovimiento.Insertar(Val(TextBox2.Tag), Fecha1.FechaCadena, Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase _
            , TxtMoneda2.TxtMonedaBase, dtDetalle, ComboBox1.SelectedIndex, _
            UsuCodigo, EmpCodigo, SucCodigo) Then
                Dim ft As String = "Registro guardado correctamente"
                Principal.Mensaje(ft, WinPopup1)
            Else
                Dim fu As String = "El registro no se ha guardado"
                Principal.Mensaje(fu, WinPopup1)
                Exit Sub
            End If

        Else
            If cmdGrabar.Text = "&GrabarMod." Then
                If sentMovimiento.Modificar(Val(TextBox1.Tag), Val(TextBox2.Tag), TextBox1.Text _
            , Fecha1.FechaCadena, Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtDetalle, ComboBox1.SelectedIndex, _
            UsuCodigo, EmpCodigo) Then
                    Dim fv As String = "Registro Modificado"
                    Principal.Mensaje(fv, WinPopup1)
                Else
                    Dim fw As String = "Registro No se Modifico"
                    Principal.Mensaje(fw, WinPopup1)
                    Exit Sub
                End If
            Else
                If cmdGrabar.Text = "&GrabarRes." Then
                    If sentMovimiento.ModificarReserva(Val(TextBox1.Tag), Val(TextBox2.Tag), TextBox1.Text _
               , Fecha1.FechaCadena, Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtDetalle, ComboBox1.SelectedIndex, _
               UsuCodigo, EmpCodigo) Then
                        Dim fx As String = "Registro Modificado"
                        Principal.Mensaje(fx, WinPopup1)
                    Else
                        Dim fy As String = "Registro No se Modifico"
                        Principal.Mensaje(fy, WinPopup1)
                        Exit Sub
                    End If

                End If
            End If
        End If

        ' Reached only after a successful save or an unknown caption.
        HabilitarBotones()

        cmdNuevo.Focus()
        TextBox6.Text = ""

        ' Forces VerificarDatos to refetch so the saved changes appear in navigation.
        CargarDatos = True
        'Se verifica si se esta modificando
        If cmdGrabar.Text = "&GrabarMod." Then
            ' After a modification the same record stays on screen; only the caption and the
            ' header lock are reset.
            cmdGrabar.Text = "&Grabar"
            BloquearCabecera(False)
        Else
            ' After an insert or a reservation change the screen is cleared and the table
            ' reloaded, with actualizaDetalle off during the reload and back on afterwards. It
            ' then shows the last row of the reloaded table.
            Limpiar()
            actualizaDetalle = False
            VerificarDatos()
            actualizaDetalle = True
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
            TextBox6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' On confirmation, returns to browse mode and flags a reload. A modification keeps the
    ''' displayed record and only resets detail editing; any other mode clears the screen and
    ''' reloads, and Limpiar restores the "&amp;Grabar" caption, including after "&amp;GrabarRes.".
    ''' </summary>
    Private Sub Cancelar()

        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
                 "Movimiento Habitacion") = MsgBoxResult.Yes Then

            Dim Mensaje As String = "Operación Cancelada"
            Principal.Mensaje(Mensaje, WinPopup1)

            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True


            If cmdGrabar.Text = "&GrabarMod." Then
                cmdGrabar.Text = "&Grabar"
                BloquearCabecera(False)
                estadoDetalle = 0
                linea = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try

            Else
                Limpiar()

                VerificarDatos()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletion is limited to level-1 users and blocked when any detail line has an invoice, using
    ''' the same CODVENTA check as Modificar.
    ''' </summary>
    Private Sub Eliminar()

        If UsuNivel = 1 Then
            Dim Cod As Long
            Cod = sentFuncion.Maximo("ISNULL(CODVENTA, 0)", "MOVIMIENTOHABITACIONDETALLE WHERE CODMOVIHABITACION = " & Val(TextBox1.Tag) & " ")
            If Cod > 0 Then
                Dim Mensaje = "Este Movimiento no se puede eliminar porque ya tiene facturas aplicadas"
                Principal.Mensaje(Mensaje, Nothing)

                Exit Sub
            End If

            If MsgBox("¿Está seguro de eliminar este registro? ", MsgBoxStyle.YesNo + MsgBoxStyle.Information, _
              "Movimiento Habitacion - Eliminar") = MsgBoxResult.Yes Then

                Dim Desc As String
                ' The description passed to Eliminar is the client text and Label2 joined with a
                ' hyphen.
                Desc = TextBox2.Text & "-" & Label2.Text
                If sentMovimiento.Eliminar(Val(TextBox1.Tag), Desc, TextBox1.Text, Fecha1.FechaCadena, Val(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase _
                                                    , ComboBox1.Text, dtDetalle, UsuCodigo, EmpCodigo, CLng(TxtMoneda6.TxtMonedaBase)) Then
                    ' On success the screen is cleared and the table refetched; on failure the
                    ' record stays displayed.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()

                    Dim Mensaje = "Registro Eliminado"
                    Principal.Mensaje(Mensaje, WinPopup1)
                Else
                    Dim Mensaje = "Registro no fue Eliminado"
                    Principal.Mensaje(Mensaje, WinPopup1)
                End If
            Else
                Exit Sub
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar este Movimiento. " & _
                "Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub

        End If

        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Each navigation routine first reloads if CargarDatos is set, then moves the shared position
    ''' of dtCodigo and refreshes the screen with AsignarDataBinds.
    ''' </summary>
    Private Sub Primero()

        VerificarDatos()

        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub

    Private Sub Anterior()

        VerificarDatos()

        ' The CurrencyManager clamps positions to the row range, so Anterior on the first row and
        ' Siguiente on the last leave the position where it was.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub

    Private Sub Siguiente()

        VerificarDatos()

        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Private Sub Ultimo()

        VerificarDatos()

        ' Count - 1 is the last row: with 10 rows the position becomes 9.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

#End Region

#End Region

End Class
End Namespace
