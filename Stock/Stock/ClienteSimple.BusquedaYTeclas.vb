' Loads one customer record into the form and filters typing in its entry fields.
' AsignarDataBindsBuscar fetches a table for a parameter into dtDescripcion, binds many controls
' to its columns, copies some values into summary labels, runs the detail and account loaders, and
' then removes every binding so the controls keep plain copies of the values. Each KeyPress
' handler drops any character not found in a shared allowed-character string (StringCadena, or
' StringCEDULA for TextBox4). On Enter the handlers move focus along a fixed chain of fields, and
' two of them also switch the visible panel. On '*' the code fields open the MdBuscador lookup and
' write the chosen key into Tag, the number into Text, and the description into a label, which is
' the same Tag/Text/label layout the bindings use.
Imports System.Windows.Forms
Imports Presentacion
Imports System.Security.Cryptography.X509Certificates
Imports FacturacionElectronica
Imports WinPopup
Namespace Stock
Partial Public Class ClienteSimple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the record for parameter as a snapshot rather than a live binding. Bindings are added
    ''' and then removed again at the end, so edits never flow back into dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        ' Existing bindings must be removed first. WinForms throws when a second binding targets a
        ' property that is already bound, so without this a second search would fail on the first
        ' Add.
        LimpiarDatabinds()
        ' Empties the rows of the previous table before the field is pointed at the newly fetched
        ' one.
        dtDescripcion.Rows.Clear()

        dtDescripcion = sentCliente.DsRecorrerDescripcion(parametro)
        ' When TextBox1.Tag equals zero, no control is bound or copied. Only the detail loader,
        ' the account loader and the final unbind run.
        If Not (TextBox1.Tag = 0) Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
            ' Code fields carry two bindings: the internal key goes to Tag and the visible number
            ' goes to Text. The '*' lookups below fill the same pair, so saving code can read Tag
            ' either way.
            TextBox19.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOCLIENTE"))
            TextBox19.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCLIENTE"))
            Label74.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCEDULA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "RUC"))
            TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCION"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "CELULAR"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "FAX"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAIL"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "WEB"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINGRESO"))
            Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHANACIMIENTO"))
            lbl_Identificacion.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCION"))
            ' The identification type is bound to Tag, not to SelectedValue. The next line copies
            ' it across, and this works because adding a binding pushes the current row's value
            ' into Tag straight away.
            ComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "TIPOIDENTIFICACION"))
            ' Val turns the tag text into a number, so "3" selects the item whose value is 3.
            ' Blank text gives 0.
            ComboBox1.SelectedValue = Val(ComboBox1.Tag)
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "EXENTO"))
            CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADOCLIENTE"))
            CheckBox4.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOCLIENTE"))
            TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOBRADOR"))
            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOBRADOR"))
            Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOBRADOR"))
            TextBox14.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
            TextBox21.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label40.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
            Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))
            TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "CONDICIONVENTA"))
            TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
            TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTACLIENTE"))
            TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTACLIENTE"))
            Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTACLIENTE"))
            ' The city code is bound only to Tag. The combo's selection is set from it once the
            ' remaining bindings are in place.
            FlatComboBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCIUDAD"))
            TextBox15.DataBindings.Add(New Binding("Text", dtDescripcion, "BARRIO"))
            TextBox22.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODZONA"))
            TextBox22.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMZONA"))
            Label43.DataBindings.Add(New Binding("Text", dtDescripcion, "DESZONA"))
            TextBox23.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))
            TextBox24.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUTA"))
            TextBox24.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
            Label47.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))
            TextBox25.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROCLIENTE"))
            TextBox25.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROCLIENTE"))
            Label49.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROCLIENTE"))
            TXTEMAIL2.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAIL2"))
            txtEmailSet.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAILSET"))
            txtNroCasa.DataBindings.Add(New Binding("Text", dtDescripcion, "NROCASA"))
            Txtciudadset.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDADDE"))
            Txtciudadset.DataBindings.Add(New Binding("Tag", dtDescripcion, "CIUDADDE"))
            ' A blank or zero city code gives Val = 0, so the list is left with no selection
            ' instead of searching for a value of 0.
            If Val(FlatComboBox1.Tag) <> 0 Then
                FlatComboBox1.SelectedValue = Val(FlatComboBox1.Tag)
            Else
                FlatComboBox1.SelectedIndex = -1
                FlatComboBox1.SelectedIndex = -1
            End If
            ' An account code of zero means no account is assigned, so the control is reset.
            ' Otherwise its bound text is passed back through SetText.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
            Else
                TxtConta1.SetText(TxtConta1.Text)
            End If
            ' These three bindings are added after the account handling. Each bound text is then
            ' handed back to its own control through TextoSQL.
            TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJE"))
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CREDITO"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "VENCIMIENTO"))
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            ' Panel6 holds the read-only summary. Its labels receive copies of the values just
            ' bound, taken as plain text.
            Panel6.Visible = True
            ' These labels are assigned, not bound, so they keep showing the values after
            ' LimpiarDatabinds runs below.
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
        ' An exception from cargadetalle is dropped with no message; one from cargardatosctacte
        ' is shown. If cargadetalle throws, cargardatosctacte still runs.
        Try
            cargadetalle()
        Catch ex As Exception

        End Try
        Try
            cargardatosctacte()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Removing the bindings leaves each control holding the last value it received. It also
        ' lets the next call add the same bindings without a duplicate-binding error.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' This handler is the pattern the others follow. The key is converted to its character code. A
    ''' code of 0 marks the key as rejected, and a rejected key is swallowed by setting e.Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        ' InStr returns 0 when the typed character is absent from StringCadena. Enter (13)
        ' therefore moves focus only if the allowed string contains it; otherwise Enter is
        ' swallowed like any other rejected key.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' On Enter, focus moves to the surname-side field TextBox2. Keyascii is left at 13, so
            ' the key is not marked handled.
            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox2 to TextBox3. Characters outside StringCadena are dropped.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox3 to TextBox19, the customer-type code field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox19.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Customer-type code field. Enter moves to TextBox6, and '*' opens a lookup over the same
    ''' TIPOCLIENTE columns that AsignarDataBindsBuscar binds to this field.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox6.Focus()
                ' Unlike most handlers here, Enter is zeroed so it is also swallowed. The zero
                ' also keeps the '*' test below from matching.
                Keyascii = 0
            End If
            ' 42 is '*'. The lookup result is read back from MdBuscador's shared fields once
            ' Buscar_Tabla returns.
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 is treated as no selection. In that case the field keeps its previous
                ' Tag, Text and label.
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox19.Tag = MdBuscador.Campo_clave_tablas
                    TextBox19.Text = MdBuscador.Campo_numero_tablas
                    ' The description is fetched separately through Descripcion_Tabla using the
                    ' selected key and EmpCodigo, instead of taking MdBuscador's own description
                    ' field as the zone and staff lookups do.
                    Label74.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Price-list code field. Enter moves to TextBox25 and is swallowed. '*' searches TIPOLISTA and
    ''' fills Tag, Text and Label24.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox25.Focus()
                Keyascii = 0
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    ' As for the customer type, the label text is looked up again by key and
                    ' EmpCodigo.
                    Label24.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox4 to TextBox5. Only this handler checks against StringCEDULA instead of
    ''' StringCadena, so this field accepts a different character set.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCEDULA, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox5 to the address field TextBox17 on another page of the form.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                ' TextBox17 sits on Panel2. Panel2 is shown and the other four panels are hidden
                ' first, so the focus target is visible.
                Panel0.Visible = False
                Panel1.Visible = False
                Panel2.Visible = True
                Panel3.Visible = False
                Panel4.Visible = False
                TextBox17.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox7 to the city combo FlatComboBox1.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then FlatComboBox1.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The city combo filters typed characters like the text fields do. Enter chains it to the zone
    ''' field TextBox22.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Zone code field. Enter moves to TextBox15, but Keyascii stays 13, so the key is not
    ''' swallowed.
    ''' </summary>
    Private Sub Textbox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox15.Focus()
            End If
            ' '*' searches ZONA. This lookup takes its label text from
            ' MdBuscador.Campo_descripcion_tablas, with no second query.
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox22.Tag = MdBuscador.Campo_clave_tablas
                    TextBox22.Text = MdBuscador.Campo_numero_tablas
                    Label43.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox15 to the house-number field txtNroCasa.
    ''' </summary>
    Private Sub Textbox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then txtNroCasa.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox8 to TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox9 to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox10 to the second e-mail field TXTEMAIL2.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TXTEMAIL2.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter switches to Panel3 and moves focus to the collector field TextBox13.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then

                ' Panel3 is made the only visible panel before focus is moved into it.
                Panel0.Visible = False
                Panel1.Visible = False
                Panel2.Visible = False
                Panel3.Visible = True
                Panel4.Visible = False
                TextBox13.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains Fecha1 to Fecha2. '*' shows Fecha1's Mensaje through Principal.Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                Fecha2.Focus()
            End If
            ' Keyascii is not zeroed after the message, so the '*' itself is not swallowed. This
            ' differs from the lookup fields.
            If Keyascii = 42 Then

                Principal.Mensaje(Fecha1.Mensaje, Nothing)
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains Fecha2 to TextBox4. '*' shows Fecha2's Mensaje, and the '*' is likewise left
    ''' unhandled.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox4.Focus()
            End If
            If Keyascii = 42 Then
                Principal.Mensaje(Fecha2.Mensaje, Nothing)
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox17 to TextBox7.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox12 to TextBox8.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Collector code field. Enter chains to the salesperson field TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox14.Focus()
            End If
            ' '*' searches COBRADOR and fills Tag, Text and Label14 from MdBuscador's results when
            ' a nonzero key comes back.
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox13.Tag = MdBuscador.Campo_clave_tablas
                    TextBox13.Text = MdBuscador.Campo_numero_tablas
                    Label14.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Salesperson code field. Enter chains to the driver field TextBox23, and '*' searches
    ''' VENDEDOR.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox23.Focus()
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox14.Tag = MdBuscador.Campo_clave_tablas
                    TextBox14.Text = MdBuscador.Campo_numero_tablas
                    Label21.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Driver code field. Enter chains to TextBox18, and '*' searches CHOFERES and fills Label45
    ''' from the lookup's description.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox18.Focus()
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (MdBuscador.Campo_clave_tablas = 0) Then
                    TextBox23.Tag = MdBuscador.Campo_clave_tablas
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label45.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TextBox18 has no lookup. Enter passes focus on to the route field TextBox24.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox24.Focus()
            End If

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter chains TextBox16 to the branch code field TextBox21.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox21.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
