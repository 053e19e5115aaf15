' Confirms stock transfers sent to the current branch (SucCodigo): Buscar lists only transfers
' whose destination is that branch and whose ACEPTADO is 0, and Grabar saves a confirmation only
' when CheckBox1 is ticked. Records are browsed through dtCodigo with the form's BindingContext.
' VerificarDatos reloads dtCodigo only while the shared CargarDatos flag is True, and save,
' cancel, delete and search set that flag so the next navigation requeries. The caption of
' cmdGrabar also serves as the mode flag: "&Grabar" confirms and "&Grabar Mod." modifies. The
' gradient background colours are read from and written back to ElriVo.xml beside the executing
' assembly.
Option Strict Off
Option Explicit On
Namespace Stock
Partial Public Class ConfirmaTransferencias
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints the gradient, and the colour names
    ''' go into Color1 and Color2, which _Closing writes to ElriVo.xml. In this file those fields
    ''' are assigned only here.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known-colour name, or a hexadecimal ARGB string for a custom
        ' colour, and Funcion.AColor in Configuraciones reads that string back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right corner of the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            ' LinearGradientBrush rejects a rectangle with zero width or height, which is the
            ' client size of a minimized form, so that case lands in the empty Catch.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
            'There are some issues with drawing the gradient on a minimized form..
            'I'm not sure why but this error handling takes care of it.
        Finally
            ' Disposing the brush in Finally frees its GDI resource even when the fill throws.
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so every size change needs a full repaint.
    ''' MakeDataStyle is called again first, and any error from it is swallowed so resizing never
    ''' fails.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Looks under configuration/Usuario for add elements whose key is the form's Name followed by
    ''' Color1 or Color2. For example, a form named ConfirmaTransferencias matches the key
    ''' ConfirmaTransferenciasColor1. Both elements must exist, and every add node needs key and
    ''' value attributes, or the loop throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As System.IO.FileInfo
        Dim Ubicacion As String = Ensamblado.Location
        Dim Directorio As String = Ubicacion
        Directorio = System.IO.Path.GetDirectoryName(Ubicacion)
        Archivo = New System.IO.FileInfo(Directorio & "\ElriVo.xml")

        Dim Documento As New Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the document
        ' references.
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        For Each Nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            ' Comments and any other child nodes are skipped; only add elements carry settings.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto has to run first, because it creates the dtCodigo table that Ultimo binds to.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Texto()
        Me.cmdGrabar.Text = "&Grabar"
        ' Ultimo goes through VerificarDatos, which fills dtCodigo only if CargarDatos is True,
        ' and then moves to the last row.
        Ultimo()
    End Sub

    ''' <summary>
    ''' Only keys already present in ElriVo.xml are updated. A missing key is not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Builds the same path as Configuraciones, so colours are saved to the file they are read
        ' from.
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As System.IO.FileInfo
        Dim Ubicacion As String = Ensamblado.Location
        Dim Directorio As String = Ubicacion
        Directorio = System.IO.Path.GetDirectoryName(Ubicacion)
        Archivo = New System.IO.FileInfo(Directorio & "\ElriVo.xml")

        Dim Documento As New Xml.XmlDocument
        Documento.XmlResolver = Nothing
        Documento.Load(Archivo.FullName)
        For Each Nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as-is, so the stored text is whatever
                    ' ColorChanged last assigned.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved in place on every close, even when no colour changed.
        Documento.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Texto attaches this to KeyPress. Escape (ASCII 27) asks to cancel while an edit is in
    ''' progress, which is when cmdCancelar is enabled; otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanks header and detail, empties detTransferencias and unbinds the grid, and resets Estado
    ''' and EstadoDetalle. It leaves control DataBindings in place; LimpiarDatabinds removes those.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox36.Text = ""
        Fecha3.ResetText()
        detTransferencias.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        TextBox9.Text = ""
        ' An empty caption is neither "&Grabar" nor "&Grabar Mod.". Nuevo restores "&Grabar" after
        ' calling this, because Grabar treats any other caption as modify mode.
        Me.cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Run before controls are bound again. Adding a second binding for the same property of a
    ''' control throws ArgumentException.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox36.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Fecha3.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the detail-line entry fields and keeps the header. Of each overlapping button
    ''' pair, the "1" button is brought in front of its "2" counterpart.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox36.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        Fecha3.ResetText()
    End Sub

    ''' <summary>
    ''' Each call replaces the three DataTables with new empty ones. The asterisks mark header
    ''' fields that Grabar will not save empty.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Origen*"
        Label4.Text = "Destino*"
        Label6.Text = "Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion"
        Label17.Text = "Producto*"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label16.Text = "Observación"
        Label19.Text = "Vencimiento"
        Label20.Text = "Lote"
        CheckBox1.Text = "Confirmado"
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox1.ForeColor = Color.IndianRed
        ' The quantity box uses the configured number of decimal places for quantities rather than
        ' for amounts.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' TextBox8 is hidden but holds the CODTRANSFERENCIA key that Grabar, Eliminar and Buscar
        ' read. TxtMoneda2 is hidden too, yet Grabar requires it to be non-zero, so it has to be
        ' filled by binding or by code.
        TextBox8.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TextBox9.ReadOnly = False
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed
        ' _Load is the only caller in this file, so each handler is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: navigation and search are on, Cancel is off and the detail buttons are hidden.
    ''' The New, Modify, Save and Delete buttons are left as they are.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdCancelar.Enabled = False
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones: only Save stays usable, and navigation is locked
    ''' until save or cancel.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' A new confirmation always starts from the current branch. TextBox1.Tag keeps the branch
    ''' code, while Text and Label2 show its number and description from SUCURSAL.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Estado = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        ' The date is filled by a database query through Descripcion_Tabla, not from the local
        ' clock.
        Fecha1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Label12.Text = UsuDescripcion
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation this switches to edit mode and sets the caption that sends Grabar to its
    ''' modify branch.
    ''' </summary>
    Private Sub Modificar()
        Dim Titulo As String
        Titulo = "Transferencia"

        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Titulo) = vbYes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order. The first failure shows a popup, moves focus and saves
    ''' nothing. The popup goes through a local and is assigned back, so the form keeps the instance
    ''' the call leaves in it.
    ''' </summary>
    Private Sub Grabar()
        Dim Mensaje As WinPopup.WinPopup
        Dim body As String

        If TextBox1.Text.Trim.Length = 0 Then
            body = "Ingrese una Sucursal de Origen"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox1.Focus()
        ElseIf TextBox2.Text = "" Then
            body = "Ingrese Sucursal Destino"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            body = "Ingrese un Comprobante"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            body = "Ingrese un Número"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox3.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            body = "Ingrese una Fecha"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            Fecha1.Focus()
        ElseIf TextBox5.Text = "" Then
            body = "Ingrese una Moneda"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox5.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            body = "Ingrese una Cotizacion"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            body = "La cotizacion no puede ser 0"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            body = "Ingrese una Cotizacion"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            body = "La cotizacion no puede ser 0"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TxtMoneda2.Focus()
        ElseIf detTransferencias.Rows.Count = 0 Then
            body = "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle "
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            TextBox6.Focus()
        ElseIf CheckBox1.Checked = False Then
            body = "No ha marcado la Confirmación de la Transferencia"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            CheckBox1.Focus()
        ElseIf funcion.ExecuteScalar("SELECT ACEPTADO FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox8.Text))) = 1 Then
            body = "Esta Transferencia ya fue Confirmada!"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            Exit Sub
        Else

            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Returns the transfer key, which replaces TextBox8's text. A result of 0 means
                ' nothing was saved.
                TextBox8.Text = SentTransferencias.Insertar_Confirmacion(TextBox8.Text, detTransferencias, TextBox2.Tag)

                If TextBox8.Text = 0 Then
                    body = "El registro no se ha grabado, vuelva a intentarlo"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                    Exit Sub
                Else
                    body = "Registro grabado correctamente"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                End If

            Else
                ' Sends the header values, the amounts in TxtMonedaBase form and the whole detail
                ' table. False means the change was not stored.
                If SentTransferencias.Modificar(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detTransferencias, TextBox9.Text.Trim) = False Then
                    body = "El registro no se ha modificado, vuelva a intentarlo"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                    Exit Sub
                Else
                    body = "Registro modificado correctamente"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                End If
            End If

            ' After a successful save the form returns to browse mode, and CargarDatos makes the
            ' next VerificarDatos requery the list.
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' After a modify only the caption is reset. After a confirmation the form rebinds to
            ' the saved record by its key.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(Val(TextBox8.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the user agrees, the form is cleared and returned to browse mode. CargarDatos is set True
    ''' just before VerificarDatos so the list is reloaded immediately.
    ''' </summary>
    Private Sub Cancelar()
        Dim Mensaje As WinPopup.WinPopup
        Dim Titulo As String
        Titulo = "Transferencia"
        Dim body As String
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Titulo) = vbYes Then
            body = "Operación Cancelada"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    Private Sub Eliminar()
        Dim Mensaje As WinPopup.WinPopup
        Dim Titulo As String
        Titulo = "Transferencia"
        Dim body As String
        ' With no record loaded the key is 0, and the method leaves silently.
        If Val(TextBox8.Text) = 0 Then Exit Sub
        ' Maximo returns a value above 0 when MOVIASIENTOMOVI has rows for this transfer. Deletion
        ' is refused then, so those rows keep pointing at an existing transfer.
        If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox8.Text)) & " ") > 0 Then
            body = "No se puede eliminar. Tiene generado el asiento correspondiente"
            Mensaje = WinPopup1
            Principal.Mensaje(body, Mensaje)
            WinPopup1 = Mensaje
        Else
            If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Titulo) = vbYes Then
                ' The header, the amounts and the detail table all go to the delete call. The form
                ' is cleared and reloaded only when it returns True.
                If SentTransferencias.Eliminar(TextBox8.Text, detTransferencias, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) = True Then
                    body = "Registro eliminado correctamente"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                    CargarDatos = True
                    Limpiar()
                    LimpiarDetalle()
                    VerificarDatos()
                Else
                    body = "El registro no se ha eliminado"
                    Mensaje = WinPopup1
                    Principal.Mensaje(body, Mensaje)
                    WinPopup1 = Mensaje
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step resets EstadoDetalle, lets VerificarDatos reload if needed, moves the
    ''' binding position and rebinds. The binding manager clamps out-of-range positions, so
    ''' Siguiente on the last row stays on it.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' For example, with 5 rows Count - 1 gives position 4, the last row.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub Buscar()
        ' The search is limited to transfers whose destination is this branch and whose ACEPTADO
        ' is 0. It shows the destination description, type plus number, and the date as
        ' dd/mm/yyyy.
        MdBuscador.Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON T.SUCURSALDESTINO = S.CODSUCURSAL", "RTRIM(S.DESSUCURSAL)", "CODTRANSFERENCIA", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMTRANSFERENCIA)", "Buscar Transferencia", "T.SUCURSALDESTINO = " & SucCodigo & " AND T.ACEPTADO = " & 0 & " AND T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "", "", "", "", "", "", "")
        ' A key of 0 means nothing was chosen, so the current record stays.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Only requeries when CargarDatos is True, so plain navigation reuses the loaded list. The
    ''' flag is cleared after rebinding.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' The old table is emptied before its reference is replaced, so controls still bound
            ' to it show nothing until AsignarDataBinds binds the new one.
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigo_SucursalDestino(EmpCodigo, SucCodigo, 1)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
