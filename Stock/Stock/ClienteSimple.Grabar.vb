' Drives the customer form's save, cancel, delete, record navigation and search, and loads the
' selected customer into its controls. Whether a save inserts or updates depends only on the
' caption of cmdGrabar: "&Grabar" means insert, and "&Grabar Mod." means update. Every display
' path goes through AsignarDataBinds. It reads the current key from the dtCodigo list, fetches
' that customer's detail row into dtDescripcion, and binds it to the controls. It then removes all
' bindings again through LimpiarDatabinds, so the controls keep the values as plain text.
' Navigation and reload steps call VerificarDatos before they move the binding position.
Imports Stock.Funcion
Imports BD.Tablas
Namespace Stock
Partial Public Class ClienteSimple
    Inherits System.Windows.Forms.Form

#Region "Formularios Secundarios"

    ''' <summary>
    ''' Validates the required fields and stops at the first one that is empty, showing a message
    ''' and focusing that field. It then inserts or updates through sentCliente, depending on the
    ''' cmdGrabar caption, and resets the form. Neither Nombre nor Apellido is required on its own,
    ''' but at least one must be filled. The same rule applies to DNI and RUC.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then Mensaje("Ingrese un código") : TextBox1.Focus() : Exit Sub
        If TextBox2.Text.Trim = "" And TextBox3.Text.Trim = "" Then Mensaje("Ingrese un Nombre o un Apellido") : TextBox2.Focus() : Exit Sub
        If TextBox19.Text.Trim = "" Then Mensaje("Ingrese un Tipo de Cliente") : TextBox19.Focus() : Exit Sub
        If TextBox25.Text.Trim = "" Then Mensaje("Ingrese un Rubro de Cliente") : TextBox25.Focus() : Exit Sub
        If TextBox6.Text.Trim = "" Then Mensaje("Ingrese un Tipo de Lista de Precios") : TextBox6.Focus() : Exit Sub
        If TextBox4.Text.Trim = "" And TextBox5.Text.Trim = "" Then Mensaje("Ingrese un DNI o un RUC") : TextBox4.Focus() : Exit Sub
        If TextBox22.Text.Trim = "" Then Mensaje("Asigne una Zona") : TextBox22.Focus() : Exit Sub
        ' Panel3 holds the collector, seller and accounting fields. The panel visibility flags are
        ' set so that Panel3 is the only one shown before focus moves there, otherwise the focused
        ' box could be hidden.
        If TextBox13.Text.Trim = "" Then Mensaje("Ingrese un Cobrador") : Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TextBox13.Focus() : Exit Sub
        If TextBox14.Text.Trim = "" Then Mensaje("Ingrese un Vendedor") : Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TextBox14.Focus() : Exit Sub
        ' Val of the account text is 0 both when it is empty and when it is non-numeric, so either
        ' case blocks the save.
        If Val(TxtConta1.Cuenta) = 0 Then Mensaje("Las cuentas contables no pueden estar vacías...Verifique") : Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : Exit Sub
        ' Blank credit, term and percentage boxes are set to 0 through TextoSQL, so TxtMonedaBase
        ' has a value to send to Insertar or Modificar.
        If TxtMoneda1.Text = "" Then TxtMoneda1.TextoSQL(0)
        If TxtMoneda2.Text = "" Then TxtMoneda2.TextoSQL(0)
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(0)


        ' The duplicate-number check runs only in insert mode. In update mode the record already
        ' owns its number.
        If Me.cmdGrabar.Text = "&Grabar" Then
            If Funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox1.Text, EmpCodigo) > 0 Then Mensaje("Código de Cliente ya existe...") : TextBox1.Focus() : Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Catalog references such as type, list, zone, collector and seller are passed by
            ' their Tag, which holds the key loaded by AsignarDataBinds or set by the lookup, not
            ' by their visible number. The visible number goes in Text.
            If sentCliente.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, Val(TextBox19.Tag), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text, TextBox5.Text,
                     Val(CheckBox1.Checked), Val(CheckBox3.Checked), Val(CheckBox4.Checked), TextBox17.Text, TextBox7.Text, FlatComboBox1.SelectedValue, TextBox12.Text,
                     TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox13.Tag, TextBox14.Tag,
                     TextBox18.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtConta1.Tag, TextBox16.Text, TextBox20.Text,
                     TextBox21.Tag, TextBox6.Tag, TextBox22.Tag, TextBox15.Text, TextBox23.Tag, UsuCodigo, EmpCodigo, TextBox24.Tag, TextBox25.Tag, ComboBox1.SelectedValue, txtNroCasa.Text.Trim, Txtciudadset.Tag, TXTEMAIL2.Text.Trim, txtEmailSet.Text.Trim) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' When the insert fails, the form stays in edit state with its buttons and input
                ' unchanged, so the user can correct the data and retry.
                Exit Sub
            End If
        Else
            ' Updates use Val(TextBox1.Tag), which holds the CODCLIENTE key bound from dtCodigo,
            ' as the row identifier. The editable number in TextBox1.Text is sent as a normal
            ' field, so it can be changed too.
            If sentCliente.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, Val(TextBox19.Tag), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text, TextBox5.Text,
                     Val(CheckBox1.Checked), Val(CheckBox3.Checked), Val(CheckBox4.Checked), TextBox17.Text, TextBox7.Text, FlatComboBox1.SelectedValue, TextBox12.Text,
                     TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox13.Tag, TextBox14.Tag,
                     TextBox18.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtConta1.Tag, TextBox16.Text, TextBox20.Text,
                     TextBox21.Tag, TextBox6.Tag, TextBox22.Tag, TextBox15.Text, TextBox23.Tag, UsuCodigo, EmpCodigo, TextBox24.Tag, TextBox25.Tag, ComboBox1.SelectedValue, txtNroCasa.Text.Trim, Txtciudadset.Tag, TXTEMAIL2.Text.Trim, txtEmailSet.Text.Trim) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' After an update the caption goes back to "&Grabar" and the current controls stay as they
        ' are. After an insert the list is reloaded and the form jumps to the last row of the
        ' refreshed dtCodigo.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar" : Panel6.Visible = True
        Else
            CargarDatos = True
            Call Limpiar()
            Call VerificarDatos()
            ' Moving to Count - 1 before AsignarDataBinds makes the binding read the CODCLIENTE of
            ' that last row.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. In update mode it rebinds the current position, which
    ''' restores the stored values over any edits. In insert mode it clears the form and reloads the
    ''' list. CargarDatos is set in both cases, before the reload or rebind runs.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False : Call HabilitarBotones() : Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
            Call AsignarDataBinds()
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Runs only when a record is loaded, meaning the Tag of TextBox1 holds a nonzero key. Style 32
    ''' + 4 is the question icon with Yes/No buttons, so any answer other than Yes does nothing.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            If MsgBox("¿Está seguro de eliminar este registro?", 32 + 4, "Eliminar") = MsgBoxResult.Yes Then
                ' The number, names, DNI and RUC are passed along with the key. After a successful
                ' delete the form is cleared and the list reloaded, but no record is bound until
                ' the user navigates.
                If sentCliente.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, UsuCodigo, EmpCodigo) = True Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step calls VerificarDatos first, then moves the dtCodigo position, then
    ''' rebinds so the controls show the row now under the position.
    ''' </summary>
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0

        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' The dtCodigo position is managed by a CurrencyManager, which clamps it to the valid
        ' range. Going back from the first row therefore stays on row 0, and going past the last
        ' row stays on the last.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search over CLIENTES, with column and caption pairs for surname, name, DNI,
    ''' RUC and entry date. The chosen key comes back in Campo_clave_tablas, and 0 means nothing was
    ''' picked.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
        If Campo_clave_tablas <> 0 Then
            ' The picked key is stored in the Tag of TextBox1, because Eliminar and Grabar in
            ' update mode read the key from there.
            TextBox1.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

#End Region

#Region "Data Binds"

    ''' <summary>
    ''' Removes the bindings from the form and from every control that AsignarDataBinds binds.
    ''' Windows Forms rejects a second binding on the same property, so this must run before each
    ''' rebind. It also runs after each load, so the displayed values stay as unbound text.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TXTEMAIL2.DataBindings.Clear()
        txtEmailSet.DataBindings.Clear()
        txtNroCasa.DataBindings.Clear()
        Txtciudadset.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox23.DataBindings.Clear()
        TextBox24.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        lbl_Identificacion.DataBindings.Clear()
        ComboBox1.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()

        TxtConta1.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label24.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label34.DataBindings.Clear()
        Label74.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label40.DataBindings.Clear()
        Label43.DataBindings.Clear()
        Label45.DataBindings.Clear()
        Label47.DataBindings.Clear()
        Label49.DataBindings.Clear()

        CheckBox1.DataBindings.Clear()
        CheckBox3.DataBindings.Clear()
        CheckBox4.DataBindings.Clear()

        FlatComboBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Loads one customer into the controls. The Tag of TextBox1 is bound to dtCodigo so that it
    ''' picks up the CODCLIENTE at the current position. That key is used to fetch the full row,
    ''' with its joined descriptions, into dtDescripcion. The controls are then bound to that row,
    ''' and every binding is dropped at the end.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODCLIENTE"))
        dtDescripcion.Rows.Clear()
        ' With an empty list the Tag stays 0, and the block below is skipped, so no fields are
        ' filled.
        dtDescripcion = sentCliente.DsRecorrerDescripcion(Val(TextBox1.Tag))
        If Not TextBox1.Tag = 0 Then
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRE"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "APELLIDO"))
            ' Each catalog field follows one pattern: Tag holds the internal code, Text holds the
            ' visible number, and a label shows the description.
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTIPOCLIENTE"))
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCLIENTE"))
            Label74.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOCLIENTE"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCEDULA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "RUC"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCION"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELULAR"))
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONO"))
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FAX"))
            TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMAIL"))
            TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "WEB"))
            Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAINGRESO"))
            Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHANACIMIENTO"))
            lbl_Identificacion.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCRIPCION"))
            ComboBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "TIPOIDENTIFICACION"))
            ' ComboBox1 is bound through Tag and not through SelectedValue, and is then selected
            ' from that Tag. FlatComboBox1 is handled the same way further down.
            ComboBox1.SelectedValue = Val(ComboBox1.Tag)

            CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "EXENTO"))
            CheckBox3.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADOCLIENTE"))
            CheckBox4.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "TIPOCLIENTE"))

            TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOBRADOR"))
            TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOBRADOR"))
            Label14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOBRADOR"))

            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))

            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label40.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODLISTA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLISTA"))
            Label24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLISTA"))

            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CONDICIONVENTA"))
            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "OBSERVACION"))

            TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CUENTACLIENTE"))
            TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPLANCUENTACLIENTE"))
            Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPLANCUENTACLIENTE"))

            FlatComboBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCIUDAD"))

            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "BARRIO"))

            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODZONA"))
            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMZONA"))
            Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESZONA"))

            TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCHOFER"))
            TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCHOFER"))
            Label45.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCHOFER"))

            TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRUTA"))
            TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRUTA"))
            Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRUTA"))

            TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRUBROCLIENTE"))
            TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRUBROCLIENTE"))
            Label49.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRUBROCLIENTE"))

            TXTEMAIL2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMAIL2"))
            txtEmailSet.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMAILSET"))
            txtNroCasa.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROCASA"))
            Txtciudadset.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCIUDADDE"))
            Txtciudadset.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CIUDADDE"))

            If Not Val(FlatComboBox1.Tag) = 0 Then

                FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
            Else
                ' A Tag of 0 means there is no city, so the selection is cleared instead of being
                ' left on the last customer's city.
                FlatComboBox1.SelectedIndex = -1
                FlatComboBox1.SelectedIndex = -1
            End If

            ' An account key of 0 resets the accounting control. Otherwise SetText is passed the
            ' bound number so the control refreshes its display from that number.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
            Else


                TxtConta1.SetText(TxtConta1.Text)
            End If

            ' The amount boxes are bound last and then passed back through TextoSQL, so the values
            ' from the database go through the control's own formatting.
            TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJE"))
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CREDITO"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VENCIMIENTO"))
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            Panel6.Visible = True

            ' The summary labels are copied from the bound controls while the bindings still hold
            ' the record's values.
            Label51.Text = TextBox5.Text
            Label53.Text = TextBox4.Text
            Label55.Text = Label40.Text
            Label57.Text = TextBox10.Text
            Label59.Text = TextBox11.Text
            Label61.Text = TextBox12.Text
            Label63.Text = TextBox8.Text
            Label65.Text = TextBox9.Text
            Label67.Text = TextBox17.Text
            Label69.Text = Fecha2.Text
            Label71.Text = Fecha1.Text

        End If
        ' Detail and account-statement loading runs inside an empty Catch, so any exception from
        ' either is discarded and the customer still displays. If cargadetalle throws,
        ' cargardatosctacte is skipped.
        Try
            cargadetalle()
            cargardatosctacte()
        Catch ex As Exception

        End Try

        ' Dropping the bindings leaves the loaded values in the controls as plain properties.
        ' Later edits therefore do not write back into dtDescripcion, and only Grabar persists
        ' them.
        Call LimpiarDatabinds()
    End Sub

#End Region

End Class
End Namespace
