' Windows form that creates, edits, browses, searches and deletes supplier promotions: an amount,
' start and end dates, two flags and an optional pair of family, line or rubro codes. Browsing
' loads the company's promotion codes into dtCodigo once per CargarDatos cycle and moves a binding
' position over that list. For the current code it fetches a detail row into dtDescripcion, binds
' its columns into the controls, then removes the bindings, so the values stay as editable copies.
' Save mode is carried by the cmdGrabar caption: Modificar sets it to "&Grabar Mod." and Grabar
' and Cancelar set it back. Each code field keeps the database key in Tag and the visible number
' in Text, and saving sends the Tags.
Imports vb = Microsoft.VisualBasic
Namespace Stock
Partial Public Class Promocion2
    Dim SentComprobante As New SentComprobante.Comprobante
    Dim SentPromocion As New SentPromocion.Sentpromocion
    Dim SentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' True means dtCodigo must be fetched again on the next VerificarDatos call; save, cancel and
    ''' delete set it back to True so the browse list reflects the change.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' dtCodigo is the list of promotion codes that navigation moves over; dtDescripcion holds the
    ''' detail row of the promotion on screen.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable

    Dim tipo As Integer

    Dim dt As DataTable

    Private codSucursalPertenece As Long
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Order matters: Texto must create the tables before anything clears them, and Nuevo runs last
    ''' so the form opens in new-record mode with the next code proposed and Grabar enabled.
    ''' </summary>
    Private Sub Promocion2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "PROMOCIONES"
        Limpiar()

        AsignarEventos(Me)
        Texto()
        HabilitarBotones()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Gives both tables empty instances so VerificarDatos and AsignarDataBindsBuscar can call
    ''' Clear on them before the first query replaces them.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
    End Sub
    ''' <summary>
    ''' Empties every entry and sets each Tag to 0 so no key from the previous record lingers, and
    ''' re-enables all six range fields because the Validated handlers may have disabled some of
    ''' them.
    ''' </summary>
    Private Sub Limpiar()
        txt_codprom.Text = ""
        txt_codprom.Tag = 0

        txt_prv.Text = ""
        txt_prv.Tag = 0
        txt_lineah.Text = ""
        txt_lineah.Tag = 0
        txt_linead.Text = ""
        txt_linead.Tag = 0
        txt_familiah.Text = ""
        txt_familiah.Tag = 0
        txt_familiad.Tag = 0
        txt_familiad.Text = ""
        txt_rubroh.Text = ""
        txt_rubroh.Tag = 0
        txt_rubrod.Text = ""
        txt_rubrod.Tag = 0
        TxtMoneda2.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        Fecha2.Text = ""
        Fecha2.ResetText()
        chk_inactivo.Checked = False
        Label2.Text = ""
        lbl_famh.Text = ""
        lbl_famid.Text = ""
        lbl_linead.Text = ""
        lbl_lineah.Text = ""
        lbl_rubrod.Text = ""
        lbl_rubroh.Text = ""
        chk_normal.Checked = False
        txt_linead.Enabled = True
        txt_lineah.Enabled = True
        txt_familiad.Enabled = True
        txt_familiah.Enabled = True
        txt_rubrod.Enabled = True
        txt_rubroh.Enabled = True
    End Sub
    ''' <summary>
    ''' Browsing state: navigation and record actions on, Grabar and Cancelar off.
    ''' DeshabilitarBotones is its exact mirror, so while editing the user can only save or cancel.
    ''' </summary>
    Private Sub HabilitarBotones()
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
        cmdReporte.Enabled = True
    End Sub
    Private Sub DeshabilitarBotones()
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
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' Lazy reload: only when CargarDatos is True does it refetch the code list for EmpCodigo and
    ''' display the row at the current binding position; later calls do nothing until a save, cancel
    ''' or delete sets the flag again.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentPromocion.DsRecorrerCodProm(EmpCodigo)

            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the promotion under the current dtCodigo position. Each binding fills its control with
    ''' the current row value, and LimpiarDataBinds at the end removes them, so the controls hold
    ''' plain copies that editing does not write back; every position change must call this again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' Old bindings go first because adding a second binding for the same control property
        ' raises an error.
        LimpiarDataBinds()
        txt_codprom.DataBindings.Add(New Binding("Text", dtCodigo, "CODPROMOCION"))
        ' Must follow the code binding: the detail query is keyed on the number just placed in
        ' txt_codprom, and Val turns an empty text into 0.
        dtDescripcion = SentPromocion.DsRecorrerDescripcionProm(Val(txt_codprom.Text))
        ' Tag gets the key that Grabar saves, Text the number the user sees and the label the
        ' description; the same triple repeats for each range field below.
        txt_prv.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        txt_prv.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        txt_linead.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEAD"))
        txt_linead.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEAD"))
        lbl_linead.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEAD"))
        txt_lineah.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEAH"))
        txt_lineah.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEAH"))
        lbl_lineah.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEAH"))
        txt_familiad.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIAD"))
        txt_familiad.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIAD"))
        lbl_famid.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIAD"))
        txt_familiah.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIAH"))
        txt_familiah.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIAH"))
        lbl_famh.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIAH"))
        txt_rubrod.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROD"))
        txt_rubrod.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROD"))
        lbl_rubrod.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROD"))
        txt_rubroh.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROH"))
        txt_rubroh.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROH"))
        lbl_rubroh.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROH"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "PROMOCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINICIO"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFIN"))
        chk_inactivo.DataBindings.Add(New Binding("Checked", dtDescripcion, "INACTIVO"))

        chk_normal.DataBindings.Add(New Binding("Checked", dtDescripcion, "IMPRESIONTOTAL"))

        ' Runs after the amount binding has filled TxtMoneda2, so it receives the stored amount
        ' text.
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        LimpiarDataBinds()
    End Sub
    ''' <summary>
    ''' Removes every binding added by AsignarDataBinds and AsignarDataBindsBuscar; both call it
    ''' first and last, so a control bound there must also be listed here or the next call fails on
    ''' a duplicate binding.
    ''' </summary>
    Private Sub LimpiarDataBinds()
        txt_codprom.DataBindings.Clear()
        txt_prv.DataBindings.Clear()
        txt_linead.DataBindings.Clear()
        txt_lineah.DataBindings.Clear()
        txt_familiad.DataBindings.Clear()
        txt_familiah.DataBindings.Clear()
        txt_rubrod.DataBindings.Clear()
        txt_rubroh.DataBindings.Clear()
        Label2.DataBindings.Clear()
        lbl_famh.DataBindings.Clear()
        lbl_famid.DataBindings.Clear()
        lbl_linead.DataBindings.Clear()
        lbl_lineah.DataBindings.Clear()
        lbl_rubrod.DataBindings.Clear()
        lbl_rubroh.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        chk_inactivo.DataBindings.Clear()
        chk_normal.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Switches to editing, clears the form, unlocks the supplier field that Modificar locks, sets
    ''' how many decimals the amount accepts and proposes the next code.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        txt_prv.Enabled = True
        Dim Numero As Integer
        Numero = SentPromocion.UltimoNumero(EmpCodigo)
        ' The company's CANDECIMALESIMPORTE applies only when DecimalPrincipal returns True;
        ' otherwise amounts take 2 decimals.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda2.TxtMonedaDecimales = 2
        End If
        ' If UltimoNumero returns 17 the form shows 18 in Text and Tag. This is only a proposal:
        ' the insert in Grabar overwrites txt_codprom with the code InsertarProm2 returns.
        txt_codprom.Text = Val(Numero) + 1
        txt_codprom.Tag = Val(Numero) + 1
        txt_prv.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Saves the form as an insert or an update depending on the cmdGrabar caption, after rejecting
    ''' a supplier that already has a different promotion. Checkboxes go to the database as 1 or 0,
    ''' and each range field is sent by whatever key its Tag holds, 0 after Limpiar.
    ''' </summary>
    Sub Grabar()
        Dim ISINACTIVO As Integer
        Dim codigo As String
        If chk_inactivo.Checked = True Then
            ISINACTIVO = 1
        Else
            ISINACTIVO = 0
        End If

        Dim impresion As Integer
        If chk_normal.Checked = True Then
            impresion = 1
        Else
            impresion = 0
        End If


        ' Any value other than "0" counts as an existing promotion for the supplier key in
        ' txt_prv.Tag. The save stops here before the insert, and before the modify branch unless
        ' that promotion is the one being edited.
        codigo = sentFuncion.Descripcion_Tabla("ISNULL(CODPROMOCION,0)", "PROMOCION", "CODPROVEEDOR", txt_prv.Tag, EmpCodigo)
        ' Example: editing promotion 5 of a supplier whose stored promotion is 5 passes. A new
        ' promotion for that supplier stops with the message, and so does an edit of promotion 6.
        If codigo <> "0" And Not (cmdGrabar.Text = "&Grabar Mod." And Val(codigo) = Val(txt_codprom.Text)) Then
            Mensaje("Ya esta registrado una promocion bajo este proveedor")
        Else

            If cmdGrabar.Text = "&Grabar" Then
                ' InsertarProm2 returns the new promotion code, which replaces the proposed one in
                ' txt_codprom; a returned 0 means the row was not stored.
                txt_codprom.Text = SentPromocion.InsertarProm2(txt_prv.Tag, Fecha1.FechaCadena, Fecha2.FechaCadena, ISINACTIVO, txt_linead.Tag, txt_lineah.Tag, txt_familiad.Tag, txt_familiah.Tag, txt_rubrod.Tag, txt_rubroh.Tag, TxtMoneda2.TxtMonedaBase, UsuCodigo, EmpCodigo, impresion)
                ' On either failure the Exit Sub skips the reset below, so the form stays in
                ' editing state with its caption and values and the user can correct and retry.
                If txt_codprom.Text = 0 Then
                    Mensaje("Registro no Grabado")
                    Exit Sub
                Else
                    Mensaje("Registro Grabado")
                End If
            Else
                If SentPromocion.ModificarProm2(txt_prv.Tag, Val(txt_codprom.Text), Fecha1.FechaCadena, Fecha2.FechaCadena, ISINACTIVO, txt_linead.Tag, txt_lineah.Tag, txt_familiad.Tag, txt_familiah.Tag, txt_rubrod.Tag, txt_rubroh.Tag, TxtMoneda2.TxtMonedaBase, UsuCodigo, EmpCodigo, impresion) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If

            ' Successful save: back to browsing, and the code list is marked stale so the next
            ' VerificarDatos refetches it.
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' An update only restores the insert caption and keeps the edited values on screen; an
            ' insert clears the form, reloads the list and jumps to its last row.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' Position is zero-based, so with 12 codes this is 11, whichever row
                ' DsRecorrerCodProm returns last. AsignarDataBinds runs again because
                ' VerificarDatos already displayed the starting position before this move.
                BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters update mode for the record on screen. The supplier is locked because the duplicate
    ''' check and the update both use its Tag.
    ''' </summary>
    Sub Modificar()
        txt_prv.Enabled = False
        DeshabilitarBotones()
        ' This exact string is compared in Grabar and Cancelar and is what makes Grabar call
        ' ModificarProm2 instead of InsertarProm2, so all three places must change together.
        cmdGrabar.Text = "&Grabar Mod."
        TxtMoneda2.Focus()
    End Sub
    Private Sub txt_familiad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_familiad.TextChanged
    End Sub
    ''' <summary>
    ''' Checks the typed number against the family table through
    ''' funcion.validacion_codigo_tabla_dependiente and shows the returned text with Mensaje. Only
    ''' one range kind can be entered at a time: a non-empty family d field disables the line and
    ''' rubro fields, and clearing it enables them again.
    ''' </summary>
    Private Sub txt_familiad_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_familiad.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_familiad, lbl_famid, "CODFAMILIA", "FAMILIA", "DESFAMILIA", "NUMFAMILIA", EmpCodigo))

        If txt_familiad.Text.Trim <> "" Then
            txt_linead.Enabled = False
            txt_lineah.Enabled = False
            txt_rubrod.Enabled = False
            txt_rubroh.Enabled = False
        Else
            txt_linead.Enabled = True
            txt_lineah.Enabled = True
            txt_rubrod.Enabled = True
            txt_rubroh.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' A key missing from StringCadena becomes 0 and is swallowed. Enter and '*' are handled only
    ''' when StringCadena contains them: Enter moves to the next field, and '*' opens the lookup.
    ''' The other KeyPress handlers repeat this with their own table and next field.
    ''' </summary>
    Private Sub txt_familiad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_familiad.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txt_familiah.Focus()
            End If
            If KeyAscii = 42 Then
                ' A lookup key of "0" leaves the field as it was; any other key fills Tag, Text
                ' and the label. Handled stops the '*' itself from being typed.
                Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_familiad.Tag = Campo_clave_tablas
                    txt_familiad.Text = Campo_numero_tablas
                    lbl_famid.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_familiah_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_familiah.TextChanged
    End Sub
    ''' <summary>
    ''' Only the d field of each pair drives the enable rules; validating an h field just checks the
    ''' code and shows the message.
    ''' </summary>
    Private Sub txt_familiah_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_familiah.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_familiah, lbl_famh, "CODFAMILIA", "FAMILIA", "DESFAMILIA", "NUMFAMILIA", EmpCodigo))
    End Sub
    Private Sub txt_familiah_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_familiah.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txt_linead.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_familiah.Tag = Campo_clave_tablas
                    txt_familiah.Text = Campo_numero_tablas
                    lbl_famh.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_linead_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_linead.TextChanged
    End Sub
    Private Sub txt_linead_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_linead.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_linead, lbl_linead, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))

        ' Same exclusivity as the family d field: a line code disables the family and rubro
        ' fields.
        If txt_linead.Text.Trim <> "" Then
            txt_familiad.Enabled = False
            txt_familiah.Enabled = False
            txt_rubrod.Enabled = False
            txt_rubroh.Enabled = False
        Else
            txt_familiad.Enabled = True
            txt_familiah.Enabled = True
            txt_rubrod.Enabled = True
            txt_rubroh.Enabled = True
        End If
    End Sub
    Private Sub txt_linead_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_linead.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txt_lineah.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_linead.Tag = Campo_clave_tablas
                    txt_linead.Text = Campo_numero_tablas
                    lbl_linead.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_lineah_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_lineah.TextChanged
    End Sub
    Private Sub txt_lineah_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_lineah.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_lineah, lbl_lineah, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
    End Sub
    Private Sub txt_lineah_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_lineah.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txt_rubrod.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_lineah.Tag = Campo_clave_tablas
                    txt_lineah.Text = Campo_numero_tablas
                    lbl_lineah.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_rubrod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rubrod.TextChanged
    End Sub
    Private Sub txt_rubrod_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_rubrod.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_rubrod, lbl_rubrod, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))

        ' A rubro code disables the family and line fields; an empty one enables them again.
        If txt_rubrod.Text.Trim <> "" Then
            txt_familiad.Enabled = False
            txt_familiah.Enabled = False
            txt_linead.Enabled = False
            txt_lineah.Enabled = False
        Else
            txt_familiad.Enabled = True
            txt_familiah.Enabled = True
            txt_linead.Enabled = True
            txt_lineah.Enabled = True
        End If
    End Sub
    Private Sub txt_rubrod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_rubrod.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txt_rubroh.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_rubrod.Tag = Campo_clave_tablas
                    txt_rubrod.Text = Campo_numero_tablas
                    lbl_rubrod.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_rubroh_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rubroh.TextChanged
    End Sub
    Private Sub txt_rubroh_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_rubroh.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_rubroh, lbl_rubroh, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
    End Sub
    Private Sub txt_rubroh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_rubroh.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_rubroh.Tag = Campo_clave_tablas
                    txt_rubroh.Text = Campo_numero_tablas
                    lbl_rubroh.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged
    End Sub
    ''' <summary>
    ''' The amount and date fields filter keys the same way but have no lookup; Enter only moves
    ''' focus on.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txt_prv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_prv.TextChanged
    End Sub
    Private Sub txt_prv_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_prv.Validated
        ' Validates the supplier number against PROVEEDOR and shows its APELLIDO column in Label2.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txt_prv, Label2, "CODPROVEEDOR", "PROVEEDOR", "APELLIDO", "NUMPROVEEDOR", EmpCodigo))
    End Sub
    Private Sub txt_prv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_prv.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter order runs supplier, family d and h, line d and h, rubro d and h, amount,
                ' start date, end date, then the save button.
                txt_familiad.Focus()
            End If
            ' The supplier key that this lookup puts in Tag is what Grabar uses to look for an
            ' existing promotion.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txt_prv.Tag = Campo_clave_tablas
                    txt_prv.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    ''' <summary>
    ''' Drops the edit and returns to browsing by reloading the code list and showing the row at its
    ''' current position. In update mode it then only resets the caption; otherwise it runs the
    ''' clear and reload a second time.
    ''' </summary>
    Private Sub Cancelar()
        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            CargarDatos = True
            VerificarDatos()
        End If
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    ''' <summary>
    ''' VerificarDatos comes first because just after a reload it is what fills dtCodigo; the
    ''' position is then advanced and the detail for the new code is fetched.
    ''' </summary>
    Private Sub Siguiente()
        VerificarDatos()
        ' Moving the binding position changes which row the code binding in AsignarDataBinds
        ' reads.
        BindingContext.Item(dtCodigo).Position += 1

        AsignarDataBinds()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Opens a lookup over promotions left-joined to their supplier, keyed by CODPROMOCION and
    ''' listing start and end dates in SQL Server style 103 (dd/mm/yyyy). A promotion with no
    ''' matching supplier row still appears, with an empty name from ISNULL.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("PROMOCION P LEFT JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR", "CONVERT(VARCHAR,P.FECHA_INICIO,103)", "P.CODPROMOCION", "ISNULL(PR.APELLIDO,'')", "Buscar Promocion", " 1 = ", "", "", "CONVERT(VARCHAR,P.FECHA_FIN,103)", "Fecha Fin Promocion", "", "", "", "", "", "", "")
        ' A key of 0 is taken as no choice and leaves the form unchanged.
        If Campo_clave_tablas = 0 Then Exit Sub
        txt_codprom.Text = Campo_clave_tablas
        ' The found code is shown directly instead of by moving the dtCodigo position, so the
        ' browse position stays where it was.
        AsignarDataBindsBuscar(Campo_clave_tablas)
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, but keyed on the given promotion code and without binding
    ''' txt_codprom, which Buscar has already set. The table is cleared before it is replaced, so
    ''' dtDescripcion must already exist, which Texto ensures at load.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDataBinds()
        dtDescripcion.Clear()
        dtDescripcion = SentPromocion.DsRecorrerDescripcionProm(parametro)
        txt_prv.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        txt_prv.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        txt_linead.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEAD"))
        txt_linead.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEAD"))
        lbl_linead.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEAD"))
        txt_lineah.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEAH"))
        txt_lineah.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEAH"))
        lbl_lineah.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEAH"))
        txt_familiad.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIAD"))
        txt_familiad.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIAD"))
        lbl_famid.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIAD"))
        txt_familiah.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIAH"))
        txt_familiah.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIAH"))
        lbl_famh.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIAH"))
        txt_rubrod.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROD"))
        txt_rubrod.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROD"))
        lbl_rubrod.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROD"))
        txt_rubroh.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROH"))
        txt_rubroh.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROH"))
        lbl_rubroh.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROH"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "PROMOCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINICIO"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFIN"))
        chk_inactivo.DataBindings.Add(New Binding("Checked", dtDescripcion, "INACTIVO"))
        chk_normal.DataBindings.Add(New Binding("Checked", dtDescripcion, "IMPRESIONTOTAL"))
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        LimpiarDataBinds()
    End Sub
    ''' <summary>
    ''' Needs a code on screen (empty text gives Val 0) and a Yes in the confirmation dialog. On
    ''' success the form is cleared and the code list reloaded; the dialog is disposed after either
    ''' answer.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Val(txt_codprom.Text) = 0 Then Exit Sub
        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
        msj.ShowDialog()
        If msj.DialogResult = DialogResult.Yes Then
            ' Deletes by the number shown in txt_codprom, passing UsuCodigo and EmpCodigo along; a
            ' False result keeps the record on screen.
            If SentPromocion.EliminarProm(Val(txt_codprom.Text), UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        msj.Dispose()
        cmdNuevo.Focus()
    End Sub

    Private Sub txt_codprom_TextChanged(sender As Object, e As EventArgs) Handles txt_codprom.TextChanged

    End Sub
End Class
End Namespace
