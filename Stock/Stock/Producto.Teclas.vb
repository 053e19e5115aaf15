' Handles keyboard navigation and input filtering for the product form, whose fields are spread
' over the four pages of TabControl1. KeyPress handlers act on the typed character code: Enter
' (13) moves focus forward, asterisk (42) opens a lookup that fills a field, and some fields
' reject every character outside an allowed set. KeyDown handlers move focus with the Up and Down
' arrows, and wrap from TxtMoneda2 back to TextBox2. When the target control is on another page,
' SelectedIndex is set before Focus is called. Lookups share state through MdBuscador's
' Campo_clave_tablas and Campo_numero_tablas, so those fields are read only after the lookup call
' returns. TextChanged handlers hide description labels that show "0", and GotFocus handlers on
' TextBox22 to TextBox26 pass focus straight on to other controls.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports MetroFramework
Imports System.Drawing.Printing
Namespace stock
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

#Region "EVENTOS KEYPRESS DE LOS CONTROLES"

    ''' <summary>
    ''' Enter selects page 0 and moves focus to TextBox9. Asterisk opens the unit-of-measure lookup
    ''' and fills TextBox8 and Label25 from the chosen row.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TabControl1.SelectedIndex = 0
            Me.TextBox9.Focus()
        End If
        If tecla = 42 Then
            ' The arguments are the table, the description column, the key column, the number
            ' column and the dialog title, followed by eleven empty optional arguments. The result
            ' comes back through MdBuscador's shared fields, not through a return value.
            MdBuscador.Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Medida", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of zero means nothing was chosen, so the field keeps its previous Tag, Text
            ' and label.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                ' The internal key goes into Tag and the user-facing number into Text. Code that
                ' needs the key reads Tag, because Text holds only the number.
                Me.TextBox8.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox8.Text = MdBuscador.Campo_numero_tablas
                ' The description is fetched again by key for the current company
                ' (Principal.EmpCodigo), so the label shows the stored row and not the grid text.
                Me.Label25.Text = sentFuncion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            ' Setting tecla to zero sends the asterisk to the Handled branch below, so it never
            ' appears in the box, whether or not a row was picked.
            tecla = 0
        End If
        ' The handlers in this region share one convention: a character code of zero means the
        ' keystroke is swallowed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox8, applied to the product-state table. Enter moves to TextBox10 and
    ''' Label26 shows the description.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TabControl1.SelectedIndex = 0
            Me.TextBox10.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado del Producto", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
                Me.Label26.Text = sentFuncion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the IVA table. Enter leaves the text fields for CheckBox1 and Label27 shows
    ''' the description.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TabControl1.SelectedIndex = 0
            Me.CheckBox1.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar Iva", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
                Me.Label27.Text = sentFuncion.Descripcion_Tabla("DESIVA", "IVA", "CODIVA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only Enter has an effect here and moves focus to TextBox13. A null character is the only
    ''' case that gets swallowed, so other keys reach the checkbox unchanged.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox13.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Digits, backspace (8) and Enter (13) are allowed. For example, typing "7" gives an InStr
        ' position greater than zero and is kept, while typing "x" gives zero and is discarded.
        Dim OK As Object = "0123456789" & Chr(8) & Chr(13)
        If InStr(CType(OK, String), Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox16.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Asterisk opens the chart-of-accounts search dialog and writes the chosen account number into
    ''' TxtConta1. Enter moves to TxtConta2.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Dim BU_CUENTA As New BuscarCuenta
            Dim funcion As New Funcion.Funcion
            Dim ncampo As Long
            BU_CUENTA.Text = "Buscar cuenta contable"

            ' The condition fragment " and asentable = 1" is passed to the dialog before its data
            ' is loaded, so it is in place when Cargar_Datos runs.
            BU_CUENTA.CargarConoSinAsentables(" " + " and asentable = 1")

            ' Funcion.BuscarCuenta is given the company code, the value 1, and the key, number,
            ' description and sub-account column names of PLANCUENTAS, plus the company column.
            ' The result fills the dialog's grid.
            BU_CUENTA.Cargar_Datos(funcion.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
            BU_CUENTA.ShowDialog()
            ' Only an OK result writes the account number back. Closing or cancelling the dialog
            ' leaves the current text as it was.
            If BU_CUENTA.DialogResult = DialogResult.OK Then
                Dim res = BU_CUENTA.ResultadoBusqueda
                TxtConta1.SetText(res.NumBuscarCuenta)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly after its result has been read.
            BU_CUENTA.Dispose()
        End If
        ' The asterisk and Enter branches are independent checks on different codes, so at most
        ' one of them runs per keystroke.
        If tecla = 13 Then
            TxtConta2.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same account lookup as TxtConta1, writing into TxtConta2. Enter continues to TxtConta3.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Dim BU_CUENTA As New BuscarCuenta
            Dim funcion As New Funcion.Funcion
            Dim ncampo As Long
            BU_CUENTA.Text = "Buscar cuenta contable"

            BU_CUENTA.CargarConoSinAsentables(" " + " and asentable = 1")

            BU_CUENTA.Cargar_Datos(funcion.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
            BU_CUENTA.ShowDialog()
            If BU_CUENTA.DialogResult = DialogResult.OK Then
                Dim res = BU_CUENTA.ResultadoBusqueda
                TxtConta2.SetText(res.NumBuscarCuenta)
            End If
            BU_CUENTA.Dispose()
        End If
        If tecla = 13 Then
            TxtConta3.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same account lookup, writing into TxtConta3. Enter leaves this group for the currency field
    ''' on page 2.
    ''' </summary>
    Private Sub TxtConta3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Dim BU_CUENTA As New BuscarCuenta
            Dim funcion As New Funcion.Funcion
            Dim ncampo As Long
            BU_CUENTA.Text = "Buscar cuenta contable"

            BU_CUENTA.CargarConoSinAsentables(" " + " and asentable = 1")

            BU_CUENTA.Cargar_Datos(funcion.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
            BU_CUENTA.ShowDialog()
            If BU_CUENTA.DialogResult = DialogResult.OK Then
                Dim res = BU_CUENTA.ResultadoBusqueda
                TxtConta3.SetText(res.NumBuscarCuenta)
            End If
            BU_CUENTA.Dispose()
        End If
        If tecla = 13 Then
            ' The page is selected first, because a control on a page that is not shown is not
            ' visible and cannot take focus.
            Me.TabControl1.SelectedIndex = 2
            Me.TextBox11.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda5. Asterisk runs the currency lookup, filling TextBox11's Tag and
    ''' Text and Label28 in the same way as the other table lookups.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda5.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox11.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                Me.Label28.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Amount field. Only digits, the minus sign, point, comma, backspace and Enter get through,
    ''' and Enter moves to TxtMoneda4.
    ''' </summary>
    Private Sub TXTMONEDA5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim ok As Object = "-.,0123456789" & Chr(8) & Chr(13) ' pongo la coma y el punto para que puedan ingresar montos con coma o punto
        ' Both separators are accepted, so "1.234,50" and "1234.50" can both be typed. Letters and
        ' spaces produce an InStr result of zero and are dropped.
        If InStr(ok, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TxtMoneda4.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same amount filter as TxtMoneda5. Enter moves to TextBox14.
    ''' </summary>
    Private Sub TXTMONEDA4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim ok As Object = "-.,0123456789" & Chr(8) & Chr(13) ' pongo la coma y el punto para que puedan ingresar montos con coma o punto
        If InStr(ok, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox14.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No filtering is done here. Enter simply moves focus on to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox15.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda3. Asterisk searches the product-discount table and binds TextBox15
    ''' to the result.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If
        'BUSQUEDA EFECTIVA
        If tecla = 42 Then
            Dim dt As New DataSet
            ' The search uses PORCENTAJEDESCUENTO as the display column. The key that
            ' DsRecorrerTabla uses below is whatever MdBuscador.Campo_clave_tablas holds once this
            ' call returns.
            Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "", 1)
            ' Binding.Add throws if the Text property is already bound, so the binding from any
            ' earlier search must be removed before a new one is added.
            TextBox15.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            ' The dataset is rebuilt from the company's DESCUENTOPRODUCTO rows for the selected
            ' key and becomes the new data source for the binding.
            dt = sentFuncion.DsRecorrerTabla("NUMDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            ' Trimming removes padding that comes from the bound column value.
            TextBox15.Text = TextBox15.Text.Trim
            ' The asterisk is marked handled here directly, so it is not inserted next to the
            ' bound value.
            e.Handled = True

        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same amount filter. Enter switches to page 3 before focusing TxtMoneda1, because that
    ''' control is not reachable while another page is shown.
    ''' </summary>
    Private Sub TXTMONEDA3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim ok As Object = "-.,0123456789" & Chr(8) & Chr(13) ' pongo la coma y el punto para que puedan ingresar montos con coma o punto
        If InStr(ok, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TabControl1.SelectedIndex = 3
                TxtMoneda1.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same amount filter. Enter moves to TxtMoneda2 on the same page.
    ''' </summary>
    Private Sub TXTMONEDA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim ok As Object = "-.,0123456789" & Chr(8) & Chr(13) ' pongo la coma y el punto para que puedan ingresar montos con coma o punto
        If InStr(ok, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last field in the Enter chain. It applies the amount filter, then hands focus to the save
    ''' button when saving is enabled, and otherwise to the new-record button.
    ''' </summary>
    Private Sub TXTMONEDA2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        Dim ok As Object = "-.,0123456789" & Chr(8) & Chr(13) ' pongo la coma y el punto para que puedan ingresar montos con coma o punto
        If InStr(ok, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                If cmdGrabar.Enabled Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
            End If
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region

#Region "EVENTOS KEYDOWN DE LOS CONTROLES"
    ''' <summary>
    ''' The arrow-key chain is circular: Up here jumps to TxtMoneda2 on page 3, and Down from
    ''' TxtMoneda2 returns to this box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TabControl1.SelectedIndex = 3
                TxtMoneda2.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()

        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()

            Case Keys.Down
                Me.TextBox4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Down leaves the chain of numbered boxes for TextBox12, whose own Down key continues to
    ''' TextBox5 on page 0.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()


        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()

            Case Keys.Down
                Me.TextBox6.Focus()

        End Select

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()

            Case Keys.Down
                Me.TextBox7.Focus()


        End Select

    End Sub
    ''' <summary>
    ''' Down skips TextBox18 and TextBox19 while they are hidden. It picks the first visible one, or
    ''' goes to TextBox8 if neither is visible.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()

            Case Keys.Down
                If TextBox18.Visible Then
                    TextBox18.Focus()
                ElseIf TextBox19.Visible Then
                    TextBox19.Focus()
                Else
                    Me.TextBox8.Focus()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' TextBox18 and TextBox19 only join the arrow chain when TextBox7 finds them visible.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()

            Case Keys.Down
                Me.TextBox19.Focus()

        End Select

    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()

        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox19.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()

        End Select

    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()

            Case Keys.Down
                Me.TextBox10.Focus()


        End Select

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()

            Case Keys.Down
                Me.CheckBox1.Focus()


        End Select

    End Sub

    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()

            Case Keys.Down
                Me.TextBox13.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Down crosses to page 1, selecting the page before focusing TxtConta1.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.CheckBox1.Focus()

            Case Keys.Down
                TabControl1.SelectedIndex = 1
                TxtConta1.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Up switches to page 1 and then focuses TxtMoneda3. Down stays within the account fields.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TabControl1.SelectedIndex = 1
                Me.TxtMoneda3.Focus()

            Case Keys.Down
                Me.TxtConta2.Focus()


        End Select

    End Sub
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta1.Focus()

            Case Keys.Down
                Me.TxtConta3.Focus()


        End Select

    End Sub
    ''' <summary>
    ''' Down moves focus to TextBox11 first and selects page 2 afterwards. This is the reverse of
    ''' the Enter handler for the same field.
    ''' </summary>
    Private Sub TxtConta3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta2.Focus()

            Case Keys.Down
                Me.TextBox11.Focus()
                Me.TabControl1.SelectedIndex = 2

        End Select

    End Sub
    ''' <summary>
    ''' Up selects page 1 before focusing TxtConta3. Down goes to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TabControl1.SelectedIndex = 1
                Me.TxtConta3.Focus()

            Case Keys.Down
                Me.TxtMoneda5.Focus()


        End Select

    End Sub
    Private Sub TXTMONEDA5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()

            Case Keys.Down
                Me.TxtMoneda4.Focus()


        End Select
    End Sub
    Private Sub TXTMONEDA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda5.Focus()

            Case Keys.Down
                Me.TextBox14.Focus()


        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()

            Case Keys.Down
                Me.TextBox15.Focus()


        End Select

    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox14.Focus()

            Case Keys.Down
                Me.TxtMoneda3.Focus()


        End Select

    End Sub
    ''' <summary>
    ''' Down selects page 3 before focusing TxtMoneda1, in line with the Enter handler of the same
    ''' field.
    ''' </summary>
    Private Sub TXTMONEDA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox15.Focus()

            Case Keys.Down
                Me.TabControl1.SelectedIndex = 3
                Me.TxtMoneda1.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Up selects page 2 and then focuses TxtMoneda3.
    ''' </summary>
    Private Sub TXTMONEDA1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TabControl1.SelectedIndex = 2
                Me.TxtMoneda3.Focus()


            Case Keys.Down
                Me.TxtMoneda2.Focus()


        End Select

    End Sub
    Private Sub TXTMONEDA2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()

            Case Keys.Down
                Me.TextBox2.Focus()


        End Select

    End Sub
    ''' <summary>
    ''' The description labels hide themselves when their trimmed text is "0". For example, " 0 "
    ''' hides the label, while any other text such as "10" shows it. Labels 22 to 34 follow the same
    ''' rule.
    ''' </summary>
    Private Sub Label22_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label22.TextChanged
        If Label22.Text.Trim = "0" Then
            Label22.Visible = False
        Else
            Label22.Visible = True
        End If
    End Sub

    Private Sub Label23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label23.TextChanged
        If Label23.Text.Trim = "0" Then
            Label23.Visible = False
        Else
            Label23.Visible = True
        End If
    End Sub
    Private Sub Label24_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label24.TextChanged
        If Label24.Text.Trim = "0" Then
            Label24.Visible = False
        Else
            Label24.Visible = True
        End If
    End Sub

    Private Sub Label25_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label25.TextChanged
        If Label25.Text.Trim = "0" Then
            Label25.Visible = False
        Else
            Label25.Visible = True
        End If
    End Sub

    Private Sub Label26_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label26.TextChanged
        If Label26.Text.Trim = "0" Then
            Label26.Visible = False
        Else
            Label26.Visible = True
        End If
    End Sub
    Private Sub Label27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label27.TextChanged
        If Label27.Text.Trim = "0" Then
            Label27.Visible = False
        Else
            Label27.Visible = True
        End If
    End Sub

    Private Sub Label28_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label28.TextChanged
        If Label28.Text.Trim = "0" Then
            Label28.Visible = False
        Else
            Label28.Visible = True
        End If
    End Sub
    Private Sub Label29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label29.TextChanged
        If Label29.Text.Trim = "0" Then
            Label29.Visible = False
        Else
            Label29.Visible = True
        End If
    End Sub
    Private Sub Label30_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label30.TextChanged
        If Label30.Text.Trim = "0" Then
            Label30.Visible = False
        Else
            Label30.Visible = True
        End If
    End Sub

    Private Sub Label31_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label31.TextChanged
        If Label31.Text.Trim = "0" Then
            Label31.Visible = False
        Else
            Label31.Visible = True
        End If
    End Sub
    Private Sub Label32_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label32.TextChanged
        If Label32.Text.Trim = "0" Then
            Label32.Visible = False
        Else
            Label32.Visible = True
        End If
    End Sub
    Private Sub Label33_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label33.TextChanged
        If Label33.Text.Trim = "0" Then
            Label33.Visible = False
        Else
            Label33.Visible = True
        End If
    End Sub
    Private Sub Label34_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label34.TextChanged
        If Label34.Text.Trim = "0" Then
            Label34.Visible = False
        Else
            Label34.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' TextBox22 never keeps focus. As soon as it gets focus, page 1 is selected and focus moves to
    ''' TextBox11, so tabbing into it lands on that field.
    ''' </summary>
    Private Sub TextBox22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.GotFocus
        TabControl1.SelectedIndex = 1
        TextBox11.Focus()
    End Sub

    ''' <summary>
    ''' Redirects to TxtMoneda1 after selecting page 3.
    ''' </summary>
    Private Sub TextBox23_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.GotFocus
        TabControl1.SelectedIndex = 3
        TxtMoneda1.Focus()
    End Sub

    ''' <summary>
    ''' Redirects to TxtConta1 after selecting page 2.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        TabControl1.SelectedIndex = 2
        TxtConta1.Focus()
    End Sub

    ''' <summary>
    ''' Prefers the new-record button and falls back to the save button. This is the opposite
    ''' preference to TxtMoneda2's Enter handler.
    ''' </summary>
    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus
        If cmdNuevo.Enabled Then
            cmdNuevo.Focus()
        Else
            cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Redirects to TextBox5 after selecting page 0.
    ''' </summary>
    Private Sub TextBox26_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.GotFocus
        TabControl1.SelectedIndex = 0
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year, separated by
    ''' slashes. For example, day 5 of month 3 gives "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String

        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function
    ''' <summary>
    ''' Parses the input with CDate, which uses the current culture, and rewrites it in dd/MM/yyyy
    ''' form. Text that CDate cannot parse throws InvalidCastException.
    ''' </summary>
    Private Function ConvertirFecha(ByVal fecha_a_modificar As String) As String

        ConvertirFecha = Format(CDate(fecha_a_modificar), "dd")
        ConvertirFecha = ConvertirFecha & "/" & Format(CDate(fecha_a_modificar), "MM")
        ConvertirFecha = ConvertirFecha & "/" & Format(CDate(fecha_a_modificar), "yyyy")
    End Function
    ''' <summary>
    ''' Every page change re-runs the search bindings for the record whose code is in TextBox1, but
    ''' only while the save button is disabled. Navigation handlers that set SelectedIndex to a
    ''' different page therefore trigger this reload too.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Not cmdGrabar.Enabled Then
            ' Val reads only the leading number. For example, "125" gives 125 and "12abc" gives
            ' 12, and the result is then converted to Long.
            Me.AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
        End If
    End Sub
    ''' <summary>
    ''' Up goes back to TextBox4. Down selects page 0 and focuses TextBox5.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()

            Case Keys.Down
                TabControl1.SelectedIndex = 0
                Me.TextBox5.Focus()

        End Select

    End Sub
    ''' <summary>
    ''' Supplier field. The characters allowed come from Principal.StringCadena, so Enter and
    ''' asterisk only work if that string contains them.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Any character missing from Principal.StringCadena gives an InStr result of zero and is
        ' swallowed by the final check.
        If InStr(Principal.StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TabControl1.SelectedIndex = 0
                Me.TextBox5.Focus()
            End If
            If tecla = 42 Then
                ' The description column is an expression that joins the trimmed surname and first
                ' name with a comma. For example, "ABC   " and "DEF " give "ABC, DEF" in both the
                ' dialog and Label38.
                MdBuscador.Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO) + ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox12.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox12.Text = MdBuscador.Campo_numero_tablas
                    Me.Label38.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ', '+ RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' The asterisk is reset to zero so it is not typed into the box after the lookup.
                tecla = 0
            End If

        End If
        If tecla = 0 Then
            e.Handled = True


        End If
    End Sub

#End Region

End Class
End Namespace
