' Loads one product into the form's controls and checks each code the user types against its
' catalogue table. AsignarDataBindsBuscar fills DsMover through sentProducto and binds each column
' to a control. It reads back the values that need conversion (check boxes, image, accounts,
' amounts), calls LimpiarDatabinds, then works out whether the active flag may change and calls
' CargarGrilla. The Validated handlers turn a typed number into its description through
' sentFuncion; the color, size and account handlers act only while cmdGrabar is enabled. The
' KeyPress handlers move focus on Enter and open a search dialog through MdBuscador on the
' asterisk key.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient
Namespace stock
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the product chosen by parametro_busqueda. For most catalogue fields the internal key
    ''' column (COD...) is bound to the control's Tag and the visible number (NUM...) to its Text,
    ''' with the description bound to the label beside it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        ' The previous dataset is disposed and cleared before DsMover is replaced by the new
        ' result from DsRecorrerDescripcion.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentProducto.DsRecorrerDescripcion(parametro_busqueda, CANDECIMALESCANTIDAD, EmpCodigo)


        ' Every binding reads from the current row of the table named "Table" in DsMover. Later
        ' steps read control values right after adding the bindings, so they rely on the bound
        ' values already being in the controls.
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        TextBox12.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPROVEEDOR"))
        TextBox12.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROVEEDOR"))
        Label38.DataBindings.Add(New Binding("Text", DsMover, "Table.NOMBREPROVEEDOR"))
        TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODFAMILIA"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMFAMILIA"))
        Label22.DataBindings.Add(New Binding("Text", DsMover, "Table.DESFAMILIA"))
        TextBox6.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODLINEA"))
        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMLINEA"))
        Label23.DataBindings.Add(New Binding("Text", DsMover, "Table.DESLINEA"))
        TextBox7.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODRUBRO"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMRUBRO"))
        Label24.DataBindings.Add(New Binding("Text", DsMover, "Table.DESRUBRO"))
        TextBox16.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPROCEDENCIA"))
        TextBox16.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROCEDENCIA"))
        Label43.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPROCEDENCIA"))
        TextBox18.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCOLOR"))
        Label33.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOLOR"))
        TextBox19.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTALLE"))
        Label34.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTALLE"))
        TextBox8.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODMEDIDA"))
        TextBox8.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMEDIDA"))
        Label25.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMEDIDA"))
        TextBox9.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODESTADOPRODUCTO"))
        TextBox9.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMESTADOPRODUCTO"))
        Label26.DataBindings.Add(New Binding("Text", DsMover, "Table.DESESTADOPRODUCTO"))
        TextBox10.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODIVA"))
        TextBox10.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMIVA"))
        Label27.DataBindings.Add(New Binding("Text", DsMover, "Table.DESIVA"))
        TextBox13.DataBindings.Add(New Binding("Text", DsMover, "Table.ORDENPRECIO"))
        TextBox11.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODMONEDA"))
        TextBox11.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMONEDA"))
        Label28.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMONEDA"))
        ' Runs after the currency code is bound and before the cost fields are bound.
        ' TextBox11_Validated calls it again whenever the currency is revalidated.
        DecimalMoneda()
        TxtMoneda5.DataBindings.Add(New Binding("Text", DsMover, "Table.COSTOANTERIOR"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", DsMover, "Table.ULTIMOCOSTO"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", DsMover, "Table.COSTOPROMEDIO"))
        TextBox14.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAINGRESO"))
        TextBox15.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODDESCUENTO"))
        TextBox15.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMDESCUENTO"))
        Label29.DataBindings.Add(New Binding("Text", DsMover, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", DsMover, "Table.PORCENCOMI"))
        TextBox17.DataBindings.Add(New Binding("Text", DsMover, "Table.PRODUCTOACTIVO"))
        TxtConta2.DataBindings.Add(New Binding("Text", DsMover, "Table.CTAVTA"))
        Label31.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCTAVTA"))
        TxtConta3.DataBindings.Add(New Binding("Text", DsMover, "Table.CTACOS"))
        Label32.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCTACOS"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.STOCKMINIMO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", DsMover, "Table.STOCKMAXIMO"))
        TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.CTAMER"))
        Label30.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCTAMER"))
        TxtConta1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAMERCADERIA"))
        TxtConta2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAVENTA"))
        TxtConta3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTACOSTO"))
        chkModificaPrecioNC.DataBindings.Add(New Binding("Tag", DsMover, "Table.MODIFICAPRECIONC"))
        ' The bound MODIFICAPRECIONC value sits in Tag. Zero leaves the box unchecked and any
        ' other value checks it.
        If chkModificaPrecioNC.Tag = 0 Then
            chkModificaPrecioNC.Checked = False
        Else
            chkModificaPrecioNC.Checked = True
        End If
        ' Any failure while loading the picture is caught, and the picture is left empty. This
        ' covers a missing value, a value that is not a byte array, or bytes that are not a valid
        ' image.
        Try

            PictureBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.IMAGEN"))
            ' The image already shown from the previous product is disposed before a new one
            ' replaces it.
            If Me.PictureBox1.Image IsNot Nothing Then
                Me.PictureBox1.Image.Dispose()
            End If


            ' datos and MemoryFile are form fields, not locals. The stream is left open because
            ' Image.FromStream needs its stream for as long as the image is used.
            datos = PictureBox1.Tag
            MemoryFile = New MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        ' Runs once every value has been copied into the controls. The account boxes are still
        ' unbound separately below.
        LimpiarDatabinds()
        ' TextBox17 carries PRODUCTOACTIVO. Only the value 1 checks CheckBox1; an empty box gives
        ' Val 0 and leaves it unchecked.
        If Val(TextBox17.Text) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        ' Each account box is given its own text back through SetText, so the loaded value passes
        ' through the control's own handling. Only then are its bindings removed.
        Dim cuenta As String = TxtConta1.Text

        TxtConta1.SetText(cuenta)

        TxtConta1.DataBindings.Clear()

        cuenta = TxtConta2.Text

        TxtConta2.SetText(cuenta)
        TxtConta2.DataBindings.Clear()

        cuenta = TxtConta3.Text

        TxtConta3.SetText(cuenta)

        TxtConta3.DataBindings.Clear()


        ' Each amount box receives its own loaded text through TextoSQL.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

        If Val(TextBox17.Text) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        Dim stockTotal As Decimal
        ' Asks Descripcion_Tabla for the total quantity of this product in PRODUCTOSUCURSAL. The
        ' column argument closes one expression and opens SUM(CANTIDAD). The condition ends with
        ' the SQL comment marker --, so any text after the condition is ignored. The product is
        ' identified by Val(TextBox1.Text).
        stockTotal = sentFuncion.Descripcion_Tabla("' ') AS NADA, SUM(CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & Val(TextBox1.Text) & " --", SucCodigo, EmpCodigo)
        ' The active flag can be toggled only when total stock is zero. For example, branch
        ' quantities 3 and 2 sum to 5 and lock CheckBox1, while 4 and -4 sum to 0 and unlock it.
        If stockTotal = 0 Then
            CheckBox1.Enabled = True
        Else
            CheckBox1.Enabled = False
        End If

        ' Runs last, once every field of the product has been loaded.
        CargarGrilla()


    End Sub
    ''' <summary>
    ''' Checks the typed barcode against CODIGOBARRA in PRODUCTOS. Whatever text the helper returns
    ''' is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated

        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox2, TextBox3, "CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", EmpCodigo))

    End Sub

    ''' <summary>
    ''' The arguments are the key column, the table, the description column and the number column,
    ''' in that order. The same pattern is used for line, rubro, measure, state, VAT, currency and
    ''' discount.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label22, "CODFAMILIA", "FAMILIA", "DESFAMILIA", "NUMFAMILIA", EmpCodigo))

    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label23, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label24, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Color codes are strings, and NUMCOLOR is both the searched column and the value returned. An
    ''' empty box just clears the label. An unknown code shows a message and clears both the box and
    ''' the label.
    ''' </summary>
    Private Sub TextBox18_Validated(sender As Object, e As EventArgs) Handles TextBox18.Validated
        If cmdGrabar.Enabled Then
            If TextBox18.Text = "" Then
                Label33.Text = ""
                Exit Sub
            End If
            If sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox18.Text, EmpCodigo) Then
                Label33.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox18.Text, EmpCodigo)
            Else
                Mensaje("Código no existe")
                TextBox18.Text = ""
                Label33.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the color box, applied to TALLE by NUMTALLE.
    ''' </summary>
    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        If cmdGrabar.Enabled Then
            If TextBox19.Text = "" Then
                Label34.Text = ""
                Exit Sub
            End If
            If sentFuncion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", TextBox19.Text, EmpCodigo) Then
                Label34.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", TextBox19.Text, EmpCodigo)
            Else
                Mensaje("Código no existe")
                TextBox19.Text = ""
                Label34.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label25, "CODMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", "NUMMEDIDA", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox9, Label26, "CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", "NUMESTADOPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox10, Label27, "CODIVA", "IVA", "DESIVA", "NUMIVA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The currency was just revalidated, so DecimalMoneda is run again for the new currency.
    ''' </summary>
    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label28, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        DecimalMoneda()
    End Sub
    ''' <summary>
    ''' The description is an SQL expression that formats the percentage with CANDECIMALESCANTIDAD
    ''' decimals in a width of 5. For example, with 2 decimals, 12.5 is shown as 12.50.
    ''' </summary>
    Private Sub TextBox15_Validated(sender As Object, e As EventArgs) Handles TextBox15.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label29, "CODDESCUENTO", "DESCUENTOPRODUCTO", "STR(PORCENTAJEDESCUENTO, 5, " & CANDECIMALESCANTIDAD & ")", "NUMDESCUENTO", EmpCodigo))
    End Sub


    ''' <summary>
    ''' A Cuenta of "0" means no account, so only the label is cleared. Otherwise " and asentable =
    ''' 1" is appended to the company argument, so only accounts with asentable = 1 are found.
    ''' </summary>
    Private Sub TxtConta1_Validated(sender As Object, e As EventArgs) Handles TxtConta1.Validated
        If Me.cmdGrabar.Enabled Then
            Label30.Text = ""
            If TxtConta1.Cuenta <> "0" Then
                TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
                ' Tag holds the CODPLANCUENTA that was found, or 0 when no asentable account
                ' matched. On 0 the box is emptied and focus is returned to it.
                If TxtConta1.Tag = 0 Then
                    Mensaje("La cuenta contable no existe, Verifique!!!")
                    TxtConta1.Cuenta = "0"
                    TxtConta1.Text = ""
                    TxtConta1.Mask = TxtConta1.Mask
                    TxtConta1.Focus()
                Else
                    Label30.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same validation as TxtConta1, writing the description to Label31.
    ''' </summary>
    Private Sub TxtConta2_Validated(sender As Object, e As EventArgs) Handles TxtConta2.Validated
        If Me.cmdGrabar.Enabled Then
            Label31.Text = ""
            If TxtConta2.Cuenta <> "0" Then
                TxtConta2.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
                If TxtConta2.Tag = 0 Then
                    Mensaje("La cuenta contable no existe, Verifique!!!")
                    TxtConta2.Cuenta = "0"
                    TxtConta2.Text = ""
                    ' The mask is taken from TxtConta1.
                    TxtConta2.Mask = TxtConta1.Mask
                    TxtConta2.Focus()
                Else
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same validation as TxtConta1, writing the description to Label32.
    ''' </summary>
    Private Sub TxtConta3_Validated(sender As Object, e As EventArgs) Handles TxtConta3.Validated
        If Me.cmdGrabar.Enabled Then
            ' CodCtaCosto is reset to 0 on each validation while editing, before the account is
            ' checked.
            CodCtaCosto = 0
            Label32.Text = ""
            If TxtConta3.Cuenta <> "0" Then
                TxtConta3.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, EmpCodigo & "  and asentable = 1")
                If TxtConta3.Tag = 0 Then
                    Mensaje("La cuenta contable no existe, Verifique!!!")
                    TxtConta3.Cuenta = "0"
                    TxtConta3.Text = ""
                    TxtConta3.Mask = TxtConta1.Mask
                    TxtConta3.Focus()
                Else
                    Label32.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, EmpCodigo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the base values of the minimum and maximum stock. For example, a minimum of 10 and
    ''' a maximum of 5 shows the message and returns focus to the maximum box, whose value is left
    ''' as typed. Equal values pass.
    ''' </summary>
    Private Sub TXTMONEDA2_Validated(sender As Object, e As EventArgs) Handles TxtMoneda2.Validated
        Dim minimo As Decimal
        Dim maximo As Decimal
        minimo = Val(TxtMoneda1.TxtMonedaBase)
        maximo = Val(TxtMoneda2.TxtMonedaBase)
        If minimo > maximo Then
            Mensaje("El Stock Maximo debe ser mayor o igual al Minimo")
            TxtMoneda2.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter (code 13) selects the first tab page and moves focus to the description box. e.Handled
    ''' is set only when the code is 0, so Enter itself still reaches the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox3.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox4.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike its neighbours, Enter here moves on to TextBox12 without changing the tab page.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox12.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox6.Focus()
        End If
        ' Code 42 is the asterisk; it opens a search over FAMILIA. A non-zero key from the search
        ' is stored in Tag, its number in Text and its description in Label22. Setting intKeyAscii
        ' to 0 marks the key handled, so the asterisk is never typed into the box.
        If intKeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            intKeyAscii = 0
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox7.Focus()
        End If
        If intKeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            intKeyAscii = 0
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim intKeyAscii As Short = Asc(e.KeyChar)


        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            ' Enter skips the color and size boxes when they are hidden, falling through to
            ' TextBox8.
            If TextBox18.Visible Then
                TextBox18.Focus()
            ElseIf TextBox19.Visible Then
                TextBox19.Focus()
            Else
                TextBox8.Focus()

            End If
        End If
        If intKeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label24.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            intKeyAscii = 0
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox19.Focus()
        End If
        If intKeyAscii = 42 Then
            ' Key and number columns are both NUMCOLOR, so Tag and Text both receive the color
            ' number, and the description is looked up by that number.
            MdBuscador.Buscar_Tabla_Ultimo("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar Color", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox18.Tag = MdBuscador.Campo_clave_tablas
                TextBox18.Text = MdBuscador.Campo_numero_tablas
                Label33.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            intKeyAscii = 0
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        ' Enter from the size box always goes to the measure box TextBox8.
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TabControl1.SelectedIndex = 0
            TextBox8.Focus()
        End If
        If intKeyAscii = 42 Then
            ' Size searches follow the color rules, using NUMTALLE as both key and number.
            MdBuscador.Buscar_Tabla_Ultimo("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar Talle", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox19.Tag = MdBuscador.Campo_clave_tablas
                TextBox19.Text = MdBuscador.Campo_numero_tablas
                Label34.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            intKeyAscii = 0
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
