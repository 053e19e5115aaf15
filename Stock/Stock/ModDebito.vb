' Shows one debit-type sale, found by its invoice number, together with its client, city, seller,
' collection branch and totals. The user can type each code or press '*' to search for it. Each
' code box follows one pattern: KeyDown moves focus along a fixed chain, KeyPress filters keys and
' opens the search, and Validated turns the typed number into an internal code kept in the
' control's Tag and fills the matching labels from the database. VerificarDatos loads the list of
' debit sales once, and AsignarDataBinds_Debitos then clears old bindings through
' LimpiarDatabinds_Debito and binds every field to the detail row of the sale whose code sits in
' TextBox4's Tag. The grand total, and the value derived from it by dividing by 11, are recomputed
' from the three bound totals each time the bindings are set.
Imports Funcion
Imports Funcion.Cadenas
Imports BD.Datos
Imports SentVentas
Imports Reportes

Namespace Stock
Partial Public Class ModDebito
#Region "********************Funciones, Procedimientos************************"
    ''' <summary>
    ''' Lookup helper used by every Validated and search handler; the code treats a Validar_Tabla
    ''' result of 0 as "number not found", and Descripcion_Tabla returns one column of the row whose
    ''' key matches.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    ''' <summary>
    ''' Supplies both the list of sales walked by VerificarDatos and the per-sale detail DataSet
    ''' read by AsignarDataBinds_Debitos.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' One-shot flag: VerificarDatos loads and binds only while this is True and sets it False
    ''' afterwards, so later calls do nothing.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of debit sales; its codventa column feeds TextBox4.Tag, which selects the row loaded
    ''' into dsMoverVentas.
    ''' </summary>
    Dim dsRecorrer As New DataSet
    ''' <summary>
    ''' Detail of the current sale; every bound control except TextBox4's Tag reads from its "Table"
    ''' table.
    ''' </summary>
    Dim dsMoverVentas As New DataSet
    ''' <summary>
    ''' Clears the fields before the user starts at the invoice number box.
    ''' </summary>
    Private Sub ModDebito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limpiar()
        TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Empties the text boxes, dates and computed totals; labels and Tags keep whatever they held.
    ''' </summary>
    Sub limpiar()
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox27.Text = ""
        TextBox31.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""
        TextBox39.Text = ""
        TextBox4.Text = ""
        TextBox44.Text = ""
        TextBox45.Text = ""
        TextBox7.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda51.Text = ""
        TxtMoneda52.Text = ""
    End Sub
    ''' <summary>
    ''' Arrow keys walk the field chain: Up goes back to the invoice number, Down forward to the
    ''' seller.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Same filtering scheme as the other code boxes: a key absent from StringCadena is zeroed
        ' and later swallowed through e.Handled, Enter (13) moves on, and '*' (42) opens a search.
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                ' After the search returns, Campo_clave_tablas holds the chosen internal code, and
                ' 0 is handled as nothing chosen.
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes")
                ' Zero clears the client fields so no stale Tag survives a cancelled search.
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    ' The internal code sits in Tag and the visible client number in Text; the
                    ' remaining lookups fill name, RUC, sale condition, reminder and the client's
                    ' city from the same key.
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label31.Text = "RUC: " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    ' The city is resolved in two steps: the client row gives CODCIUDAD, which
                    ' then keys the CIUDAD lookups.
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)

                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    ' CLIENTEEXENTO is read through ISNULL(...,0), so a missing flag selects
                    ' RadioButton9; only the text "1" selects RadioButton10.
                    If GroupBox14.Tag = "1" Then
                        RadioButton10.Checked = True
                        RadioButton9.Checked = False
                    Else
                        RadioButton10.Checked = False
                        RadioButton9.Checked = True
                    End If
                End If
                ' Marks the '*' as consumed so it is not typed into the box.
                e.Handled = True
            End If
        End If
        ' Any key zeroed above is discarded here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The typed number is uppercased and the name label cleared before the lookup, so a failed
        ' lookup leaves the label empty.
        TextBox2.Text = TextBox2.Text.ToUpper
        Label19.Text = ""
        If TextBox2.Text <> "" Then
            ' Maps the visible client number back to CODCLIENTE; on 0 only a message is shown and
            ' focus stays where the user moved it.
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                Label31.Text = "RUC : " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                If GroupBox14.Tag = "1" Then
                    RadioButton10.Checked = True
                    RadioButton9.Checked = False
                Else
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                End If
            End If

        Else
            ' An empty client box is refused and focus is pulled back.
            Mensaje("Debe cargar un Cliente")
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then
                ' '*' searches cities by description; the chosen code goes to Tag, and its number
                ' and trimmed description go to the box and Label54.
                Buscar_Tabla_Ultimo("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Impositiva")
                If Campo_clave_tablas = 0 Then
                    TextBox27.Tag = 0
                    TextBox27.Text = ""
                    Label54.Text = ""
                Else
                    TextBox27.Tag = Campo_clave_tablas
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCIUDAD)", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        ' Lookups run only while cmdGrabar is enabled; otherwise the text is left as typed and the
        ' Tag is not recomputed.
        If cmdGrabar.Enabled = True Then
            TextBox27.Text = TextBox27.Text.ToUpper
            Label54.Text = ""
            ' Unlike the client box, an empty entry is not rejected here: it goes to
            ' Validar_Tabla, and a 0 result reports the error and returns focus.
            TextBox27.Tag = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox27.Text, EmpCodigo)
            If TextBox27.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox27.Focus()
            Else
                ' The description is fetched by the visible NUMCIUDAD rather than by the code held
                ' in Tag.
                Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox27.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox44.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' This box has no character filter: every key is accepted, and only Enter and '*' are
        ' acted on.
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox44.Focus()
        End If
        If KeyAscii = 42 And TextBox7.ReadOnly = False Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            ' The search result is taken straight from Campo_numero_tablas and
            ' Campo_descripcion_tablas; a zero key leaves the previous seller untouched instead of
            ' clearing it.
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            ' Maps the visible seller number to CODVENDEDOR; 0 means not found.
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox44.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox44.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                ' '*' searches collection branches; as with cities, a zero key clears the box, its
                ' Tag and Label140.
                Buscar_Tabla_Ultimo("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal")
                If Campo_clave_tablas = 0 Then
                    TextBox44.Tag = 0
                    TextBox44.Text = ""
                    Label140.Text = ""
                Else
                    TextBox44.Tag = Campo_clave_tablas
                    TextBox44.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSALCOB", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                    Label140.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSALCOB)", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox44_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox44.Validated
        If cmdGrabar.Enabled = True Then
            TextBox44.Text = TextBox44.Text.ToUpper
            Label140.Text = ""
            TextBox44.Tag = sentFuncion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, EmpCodigo)
            If TextBox44.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox44.Focus()
            Else
                Label140.Text = sentFuncion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, EmpCodigo)
                ' A known branch number presets the invoice prefix in TextBox4: branch "11" gives
                ' "003-001" and branch "3" gives "001-003", while any other number, such as "6",
                ' leaves TextBox4 unchanged.
                Select Case TextBox44.Text
                    Case "1"
                        TextBox4.Text = "001-001"
                    Case "2"
                        TextBox4.Text = "001-002"
                    Case "3"
                        TextBox4.Text = "001-003"
                    Case "4"
                        TextBox4.Text = "001-004"
                    Case "5"
                        TextBox4.Text = "001-005"
                    Case "7"
                        TextBox4.Text = "001-007"
                    Case "11"
                        TextBox4.Text = "003-001"
                    Case "12"
                        TextBox4.Text = "003-002"
                End Select
            End If
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        ' This local StringCadena shadows the shared one, so only digits, Enter and Backspace get
        ' through.
        Dim StringCadena As Object = "0123456789" & Microsoft.VisualBasic.vbCr & Microsoft.VisualBasic.ChrW(Keys.Back)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' At 15 characters with nothing selected, further non-Backspace keys are swallowed; 15
            ' is the full "###-###-#######" layout (3+1+3+1+7). With a selection, the key may
            ' replace it.
            If KeyAscii <> 8 Then
                If TextBox4.Text.Length() = 15 And TextBox4.SelectedText.Length = 0 Then
                    e.Handled = True
                End If
            End If
            ' The dash is appended before the typed digit is inserted, so typing 0, 0, 1, 0 gives
            ' "001-0": at length 3 the box becomes "001-" and then receives the fourth digit, and
            ' the second dash is added the same way at length 7. Backspace never adds one.
            If KeyAscii <> 8 And (TextBox4.Text.Length = 3 Or TextBox4.Text.Length = 7) Then
                TextBox4.AppendText("-")
            End If
            If KeyAscii = 13 Then
                TextBox45.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_Validated_(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text <> "" Then
            Dim CampoParcial As String = TextBox4.Text
            ' Dashes are stripped because NUMVENTA is held as digits only
            ' (AsignarDataBinds_Debitos inserts them for display), so "001-001-0000123" is looked
            ' up as "0010010000123".
            CampoParcial = CampoParcial.Replace("-", "")
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", CampoParcial, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                ' The sale row gives CODCLIENTE, from which the client and then the client's city
                ' are resolved as in the client box handlers.
                TextBox2.Tag = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                Label31.Text = "RUC : " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                If GroupBox14.Tag = "1" Then
                    RadioButton10.Checked = True
                    RadioButton9.Checked = False
                Else
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                End If
            End If
        Else
            ' An empty invoice number gets a message and focus returns to the box.
            Mensaje("Debe cargar un Número de Factura")
            TextBox4.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the whole screen to one sale: TextBox4.Tag is bound to dsRecorrer's codventa first,
    ''' and its current value selects the detail row loaded into dsMoverVentas, to which all other
    ''' controls are then bound.
    ''' </summary>
    Private Sub AsignarDataBinds_Debitos(ByVal dslocal As DataSet)
        ' Old bindings must go first, because adding a second binding for the same property of a
        ' control throws, so a repeated call would fail.
        LimpiarDatabinds_Debito()
        limpiar()
        ' The detail below is loaded once per call, for the row that is current in dsRecorrer at
        ' that moment.
        TextBox4.DataBindings.Add(New Binding("Tag", dsRecorrer, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val(Trim(...)) turns an empty Tag into 0 instead of failing on conversion.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(Trim(Convert.ToString(TextBox4.Tag))), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        ' Binding Text overwrites the box with the digits-only NUMVENTA; a 13-digit value is
        ' reformatted, e.g. "0010010000123" becomes "001-001-0000123", and any other length stays
        ' as stored.
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        If TextBox4.TextLength() = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, TextBox4.TextLength - 6)
        End If

        Fecha1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox45.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        GroupBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.MODALIDADPAGO"))

        TextBox31.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOBRADOR"))

        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOBRADOR"))

        Label90.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOBRADOR"))

        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCIUDAD"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCIUDAD"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCIUDAD"))

        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.RUC"))

        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CONDICIONVENTA"))

        TextBox44.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        TextBox44.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        Label140.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))
        ' An exempt flag of 1 selects RadioButton10 and 0 selects RadioButton9; any other value
        ' leaves both buttons as they were.
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True
        End If

        ' The bound totals are read as text with '.' for thousands and ',' for decimals and
        ' converted to Val's format before summing, e.g. "1.234,50" becomes "1234.50"; for 100.000
        ' exempt, 0 taxed and 10.000 tax the sum is 110000.
        Dim totalex, totgrav, totaliva As String
        totalex = TxtMoneda1.Text
        totgrav = TxtMoneda2.Text
        totaliva = TxtMoneda3.Text
        totalex = totalex.Replace(".", "")
        totalex = totalex.Replace(",", ".")
        totgrav = totgrav.Replace(".", "")
        totgrav = totgrav.Replace(",", ".")
        totaliva = totaliva.Replace(".", "")
        totaliva = totaliva.Replace(",", ".")
        ' The sum is written raw and reformatted through TextoText, then the derived field is
        ' refreshed by calling the Validated handler directly, since no validation event fires
        ' here.
        TxtMoneda51.Text = Val(totalex) + Val(totgrav) + Val(totaliva)
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda51_Validated(Nothing, Nothing)
        ' HORARIO 1 selects RadioButton7 and 2 selects RadioButton8; any other value leaves them
        ' unchanged.
        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        ElseIf GroupBox13.Tag = 2 Then
            RadioButton7.Checked = False
            RadioButton8.Checked = True
        End If
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        TextBox36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        TextBox37.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        TextBox38.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        TextBox39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))
        ' MODALIDADPAGO 1 selects RadioButton2; every other value, including 0, selects
        ' RadioButton1.
        If GroupBox4.Tag = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Removes bindings from text boxes, labels, group boxes, radio buttons, money and date
    ''' controls, visiting only the form's own Controls collection and not the children of
    ''' containers inside it.
    ''' </summary>
    Public Sub LimpiarDatabinds_Debito()
        For Each c As Control In Controls
            If TypeOf c Is TextBox Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Controls
            If TypeOf c Is GroupBox Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Controls
            If TypeOf c Is RadioButton Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Controls
            If TypeOf c Is TxtMoneda.TxtMoneda Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Controls
            If TypeOf c Is Fecha.Fecha Then
                c.DataBindings.Clear()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the list once per form (guarded by CargarDatos). A SucCodigoPertenece of the literal
    ''' text "NULL" means no branch restriction; any other value limits the list to that branch.
    ''' Both calls ask for debit sales (cmdVentas.Debito) with the flag "N".
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            If SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, cmdVentas.Debito, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, SucCodigoPertenece, cmdVentas.Debito, "N")
            End If
            AsignarDataBinds_Debitos(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
#End Region
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

    End Sub
    Private Sub TxtMoneda51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda51.Validated
        ' Takes the grand total, converts its display format as above, divides by 11 and rounds to
        ' a whole number: 110.000 gives 10000, and "71,50" gives 6 because Math.Round sends the
        ' half in 6.5 to the even neighbour.
        TxtMoneda52.Text = Math.Round(Val(TxtMoneda51.Text.Replace(".", "").Replace(",", ".")) / 11)
        TxtMoneda52.TextoText(TxtMoneda52.Text)
    End Sub

    ''' <summary>The kind of sales that the screen moves through, as Ventas' lists of codes take it (tipoprecio).</summary>
    Private Enum cmdVentas
        ''' <summary>
        ''' Value 1 is the only kind this screen asks for.
        ''' </summary>
        Debito = 1
    End Enum
End Class
End Namespace
