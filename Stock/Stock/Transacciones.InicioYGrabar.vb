' Manages a stock transfer document between an origin and a destination cost centre on the
' Transacciones form: start-up, the persisted background gradient, clearing fields, toolbar state,
' the new/modify/save/cancel/delete actions and record navigation. On load, Texto prepares the
' tables and captions, then Nuevo opens an empty document in edit mode. Grabar validates the
' header and the detTransferencias detail rows before inserting or updating through
' SentTransferencias. Navigation moves the BindingContext position over dtCodigo, and
' AsignarDataBinds turns the current code into a dtDescripcion row whose values are copied into
' the controls. CargarDatos marks when dtCodigo must be refetched, which VerificarDatos does
' lazily, and cmdGrabar.Text doubles as the flag that tells an insert from a modification.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.Math
Imports System.Data.DataTable
Namespace Stock
Partial Public Class Transacciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps Color1 and Color2 in step with the two colour pickers so that _Closing can write them
    ''' back; Refresh repaints the gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background; errors while building or filling are swallowed, and the brush
    ''' is disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brocha As System.Drawing.Brush
        Try
            Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, ClientRectangle)
        Catch
        Finally
            If Not (Brocha Is Nothing) Then Brocha.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style on every resize, ignoring its failures, then repaints so the
    ''' gradient stretches to the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads this form's two gradient colours from the XML settings file beside the executing
    ''' assembly, matching "add" entries whose key is the form name plus "Color1" or "Color2"; each
    ''' value is resolved with Color.FromName, so it is expected to be a colour name.
    ''' </summary>
    Private Sub Configuraciones()

        Dim tightly_coupled As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim x As String = tightly_coupled.Location
        Dim archXML As String = x
        ' Resolving the path from the assembly's folder rather than the working directory makes
        ' the same settings file be found however the program is started.
        archXML = System.IO.Path.GetDirectoryName(x)
        Dim infoArchivo = New System.IO.FileInfo(archXML + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(infoArchivo.FullName)
        ' If the configuration or Usuario element is absent, the indexer yields Nothing and the
        ' loop raises an exception.
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the DataTables and wires the keyboard handlers before Nuevo
    ''' clears the form and enters insert mode.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Writes Color1 and Color2 back into the matching "add" entries and saves the file; only
    ''' entries already present are updated, because no new node is ever created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim tightly_coupled As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim x As String = tightly_coupled.Location
        Dim archXML As String = x
        archXML = System.IO.Path.GetDirectoryName(x)
        Dim infoArchivo = New System.IO.FileInfo(archXML + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(infoArchivo.FullName)
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(infoArchivo.FullName)

    End Sub
    ''' <summary>
    ''' Escape (ASCII 27) acts as a two-stage exit: while editing (cmdCancelar enabled) it offers to
    ''' cancel the edit, otherwise it closes the form, which in turn runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Empties every header, detail and total field and returns Estado and EstadoDetalle to 0;
    ''' because it also clears detTransferencias, calling it between entering detail lines and
    ''' Grabar would lose those lines.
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
        ' Clearing the rows and detaching dgDetalle together keeps the grid from showing lines
        ' that no longer exist.
        detTransferencias.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtConta1.Tag = 0
        TxtConta1.Reset = True
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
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
        LinkLabel1.Enabled = False
        cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Detaches controls from dtCodigo and dtDescripcion; AsignarDataBinds calls this first because
    ''' adding a second binding for an already bound property raises an exception.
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
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TxtConta1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Resets only the fields of the detail line being entered, leaving the header intact, and
    ''' brings the "1" variants of the Volcar and Borrar buttons to the front.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtConta1.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
    End Sub

    ''' <summary>
    ''' One-time setup: creates the empty dtCodigo, dtDescripcion and dtDatos tables, sets captions,
    ''' fonts and visibility, and attaches Salir and Opciones to the form's key events; running it
    ''' twice would attach each handler twice.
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
        Label14.Text = "Cuenta Contable"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label16.Text = "Observación"
        ' The quantity field is shown with the number of decimals held in CANDECIMALESCANTIDAD.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TextBox8.Visible = False

        ' TxtMoneda2 is hidden, yet Grabar refuses to save while it is blank or zero, so its value
        ' has to be set by code rather than typed.
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TextBox9.ReadOnly = False
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        LinkLabel1.ForeColor = Color.IndianRed
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed

        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: record and navigation actions on, save and cancel off, detail-line buttons
    ''' hidden; cmdCancelar being disabled is what makes Escape close the form.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub


    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones, so that a record cannot be navigated away
    ''' from or deleted while it is being edited.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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

    ''' <summary>
    ''' Starts a new document with the origin fixed to the current branch, whose number and
    ''' description are looked up in CENTROCOSTO; the "&amp;Grabar" caption makes Grabar take the
    ''' insert path, and focus goes to the destination because the origin is already filled.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", SucCodigo, EmpCodigo)
        Estado = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Now.ToShortDateString
        Label12.Text = UsuDescripcion
        MonedaPredeterminada()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Keeps the values already shown and only switches to edit mode; the "&amp;Grabar Mod."
    ''' caption makes Grabar take the update path using the code held in TextBox8.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transaccion") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the header fields in order, stopping at the first failure with a popup and focus on
    ''' the field; it then checks for a duplicate number on insert, saves, and returns to browse
    ''' mode only on success.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal de Origen", WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Destino", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val reads only a leading number, so text such as "abc" evaluates to 0 and is rejected
        ' just like "0".
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' A document needs at least one detail line before it can be saved.
        If detTransferencias.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        ' The duplicate check runs only on insert: it looks up NUMTRANSACCION for the same
        ' comprobante type and origin centre inside the date window written into the condition,
        ' passing the typed number as the key for the trailing NUMTRANSACCION column; a match
        ' means the number is taken.
        If cmdGrabar.Text = "&Grabar" Then
            If sentFuncion.Descripcion_Tabla("NUMTRANSACCION", "TRANSACCION", " CODCOMPROBANTE = " + CStr(Val(TextBox3.Tag)) + " AND ((YEAR(FECHATRANSACCION) = '2013' AND MONTH(FECHATRANSACCION) > '3') OR (YEAR(FECHATRANSACCION) > '2013')) AND CODCENTROORIGEN = " + CStr(Val(TextBox1.Tag)) + "  AND NUMTRANSACCION", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Número Comprobante ya Existe")
                Exit Sub
            End If
        End If
        If cmdGrabar.Text = "&Grabar" Then
            ' Header codes come from the Tag properties while numbers come from Text; the call
            ' returns the new CODTRANSACCION, which is kept in TextBox8.
            TextBox8.Text = SentTransferencias.InsertarTransaccion(TextBox1.Tag, _
                                                TextBox2.Tag, _
                                                TextBox3.Tag, _
                                                TextBox4.Text, _
                                                Fecha1.FechaCadena, _
                                                TextBox5.Tag, _
                                                TxtMoneda1.TxtMonedaBase, _
                                                TxtMoneda2.TxtMonedaBase, _
                                                EmpCodigo, _
                                                UsuCodigo, _
                                                detTransferencias, _
                                                IpMaquina, _
                                                TxtMoneda6.TxtMonedaBase, _
                                                SucCodigo)
            ' A returned code of 0 means the insert failed; the form stays in edit mode so the
            ' user can retry.
            If CDbl(TextBox8.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else

                ' The stored number is reread by the new code; if it differs from the typed one
                ' (say 15 typed, 16 stored), the screen shows the stored number and the popup
                ' reports it.
                TextBox4.Tag = funcion.Descripcion_Tabla("NUMTRANSACCION", "TRANSACCION", "CODTRANSACCION", TextBox8.Text, EmpCodigo)
                If TextBox4.Text <> TextBox4.Tag Then
                    TextBox4.Text = TextBox4.Tag
                    Mensaje("Registro grabado con Numero " + TextBox4.Text, WinPopup1)
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            End If
        Else
            ' Updates the record identified by TextBox8 with the full header and detail; on False
            ' the form stays in edit mode so the user can try again.
            If SentTransferencias.ModificarTransaccion(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detTransferencias, SucCodigo) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If
        ' CargarDatos forces the next VerificarDatos to refetch dtCodigo so the saved record
        ' appears while browsing; after an insert the new record is shown through
        ' AsignarDataBindsBuscar, while after a modification only the caption is reset because the
        ' controls already hold the data.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(Val(TextBox8.Text))
        End If

    End Sub

    ''' <summary>
    ''' Discards the edit, then sets CargarDatos so VerificarDatos refetches the code list and shows
    ''' its current record again.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Nothing can be deleted while no record is loaded, meaning a code of 0 in TextBox8; on
    ''' success the list is refetched and the form shows the record at the current position.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox8.Text) = 0 Then Exit Sub
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transacccion") = MsgBoxResult.Yes Then
            If SentTransferencias.EliminarTransaccion(TextBox8.Text, detTransferencias, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                CargarDatos = True
                Limpiar()
                LimpiarDetalle()
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step resets EstadoDetalle and refreshes dtCodigo before moving, so the
    ''' position applies to the current list; a refetch replaces the table object, so its binding
    ''' position starts again at 0.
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
        ' The CurrencyManager clamps the position, so moving past the last row stays on it.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' Likewise, moving before the first row stays at position 0.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the generic search over transactions joined with their comprobante type and
    ''' destination centre, listing the destination, type plus number, and the date in dd/mm/yyyy
    ''' form (style 103); the chosen key comes back in Campo_clave_tablas, and 0 means nothing was
    ''' chosen.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("TRANSACCION T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CENTROCOSTO S ON T.CODCENTRODESTINO = S.CODCENTRO", "RTRIM(S.DESCENTRO)", "CODTRANSACCION", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMTRANSACCION)", "Buscar Transaccion", "T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHATRANSACCION,103)", "Fecha", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox8.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Lazy reload: the code list is fetched only when CargarDatos was set by a save, cancel,
    ''' delete or search, then the current row is displayed.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigoTransaccion(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Binds TextBox8 to the current dtCodigo row to read its code, fetches that transaction's
    ''' header into dtDescripcion and binds the header controls; it then removes the bindings so the
    ''' values stay as plain text and edits never flow back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSACCION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripciontTransaccion(Val(TextBox8.Text))

        ' A code of 0 (an empty list) leaves the cleared controls as they are.
        If Val(TextBox8.Text) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTROORIGEN"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTROORIGEN"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTROORIGEN"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRODESTINO"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRODESTINO"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRODESTINO"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSACCION"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSACCION"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

            ' Runs after the currency code is bound and before the two exchange rates are bound.
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            ' Looks up the printer for this branch, comprobante type and machine IP while
            ' TextBox1.Tag and TextBox3.Tag still hold the bound codes, which is why it precedes
            ' the unbinding.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            LimpiarDatabinds()
            ' After unbinding, the rates are passed again through TextoSQL so the controls hold
            ' them as their own values.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            CargarDetalle()
            LinkLabel1.Enabled = True
        End If
    End Sub

End Class
End Namespace
