' Drives the delivery form's report filter panel, its code lookups, the detail grids and the
' delete and fill-in actions. In the filter panel, TextBox14/15 hold a line range and TextBox16/18
' a category range. TextBox19/21 hold voucher types and TextBox20/22 sales numbers. Typing '*' in
' a box opens a lookup that returns its choice through Campo_clave_tablas (key, kept in Tag) and
' Campo_numero_tablas (number, shown in Text). Validated handlers turn blanks into "0" and check
' entered codes, and Button2 runs validaciones, ArmarConsulta and InformeEntregas in that order
' before clearing the panel. Grid clicks store the first-column value of the clicked row before
' loading it, and the delete buttons confirm, delete, then reload the detail views.
Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1-based row position in detEntrega; TextBox8_Validated writes to row Linea - 1, so it must
    ''' be at least 1 when that handler runs.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Value of the first column of the row last clicked in dgDetVentas, set just before
    ''' CargarLinea1 runs.
    ''' </summary>
    Dim Linea_1 As Integer
    ''' <summary>
    ''' Value of the first column of the row last clicked in dgDetEntregas, set just before
    ''' CargarLinea2 runs.
    ''' </summary>
    Dim Linea_2 As Integer
    ''' <summary>
    ''' Key returned by the most recent Validar_Tabla call in the TextBox20, TextBox22 or TextBox8
    ''' handlers; 0 means no match, and each call overwrites it.
    ''' </summary>
    Dim existeCompro As Long

    ''' <summary>
    ''' Report filter panel, shown by Button1_Click and hidden by cmdCerrar_Click.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Checks that each "from" value is not greater than its "to" value: line (TextBox14/15) and
    ''' category (TextBox16/18). If either side of a pair is blank, or a numeric "to" is 0 (no
    ''' upper limit), that pair is not checked.
    ''' </summary>
    Function validaciones() As Boolean
        ' Once a box has been left, its Validated handler has turned a blank into "0", so this
        ' blank test mostly applies to boxes never visited; "0" then takes the numeric path below
        ' and is treated as no limit.
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            ' If either side is not numeric, both are compared as strings, so text codes are
            ' ordered by their characters, e.g. "B" to "A" is rejected.
            If Not (IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text)) Then
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                ' Numeric values are compared with Val so "9" to "10" passes (9 > 10 is false),
                ' where a string comparison would have put "9" after "10"; "12" to "10" is
                ' rejected, and "7" to "0" passes because a "to" of 0 skips the test.
                If Val(TextBox15.Text) <> 0 And Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If
        ' Same rules for the category pair; on failure focus returns to the category "from" box.
        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text)) Then
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox18.Text) <> 0 And Val(TextBox16.Text) > Val(TextBox18.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The query is built before the report is produced, so the report uses the filters as they
        ' stand now; only report errors are caught, and they are shown as full exception text.
        If validaciones() Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        ' Runs whether validation passed or failed, so a rejected range is cleared as well.
        limpiar_informe()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code: 13 is Enter and 42 is '*'.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves focus along the entry order 14, 15, 16, 18, 19, 20, 21, 22 and then Button2.
        If KeyAscii = 13 Then TextBox15.Focus()

        If KeyAscii = 42 Then

            ' Lookup for a line code; a returned key of 0 leaves the box unchanged.
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                ' Tag keeps the internal key and Text the visible number; TextBox20/22_Validated
                ' read the key from the Tag of the voucher-type boxes in the same way.
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas

            End If
            ' Zeroing KeyAscii marks the key handled, so '*' itself never reaches the text.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox16.Focus()

        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A blank or "0" is stored as "0", which validaciones treats as an open end in its numeric
        ' path.
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else
            ' cmdGrabar is enabled only around this call, which receives it along with the box and
            ' label; the returned text goes to Mensaje, and the button is left disabled
            ' afterwards.
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            ' Category boxes are checked against RUBRO instead of LINEA, with Label17 or Label18
            ' as the target label.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox19.Focus()

        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox18.Focus()

        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            ' Only when the box's Tag holds a non-zero key is the label refreshed, with a
            ' description looked up by the typed number.
            If Not TextBox19.Tag = 0 Then
                Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo, True)
            End If
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not TextBox21.Tag = 0 Then
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo, True)
            End If
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Any character not found in StringCadena is zeroed and swallowed, so Enter and '*' act
        ' here only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox20.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            ' The '*' path first runs buscar_tabla, then binds Text to the NUMCODIGO column of the
            ' rows DsRecorrerTabla returns for the key in Campo_clave_tablas.
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            ' Existing bindings must be cleared first, because adding a second binding to the same
            ' Text property throws an ArgumentException.
            TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
            ' A second lookup follows; a non-zero key from it overwrites both Tag and Text.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same StringCadena filter as the first voucher-type box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox22.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = Campo_numero_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cod As Long

        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
        Else
            ' A sales number needs its voucher type first, because the type's key in TextBox19.Tag
            ' narrows the lookup.
            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
            Else
                cod = TextBox19.Tag
                ' Example: with TextBox19.Tag = 4 and TextBox20 = "1500", NUMVENTA 1500 is looked
                ' up with the condition EmpCodigo & " AND CODCOMPROBANTE = 4 "; a result of 0
                ' means no such sale.
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " ", True)
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    ' On a miss the number is cleared and focus goes back to the type box so both
                    ' can be re-entered.
                    TextBox20.Text = ""
                    TextBox19.Focus()
                Else
                    ' The found sale key is kept in Tag, next to the number in Text.
                    TextBox20.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cod As Long

        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
        Else
            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
            Else
                cod = TextBox21.Tag
                ' Same check as TextBox20_Validated, using TextBox21's type key.
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & cod & " ", True)
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox22.Text = ""
                    TextBox21.Focus()
                Else
                    TextBox22.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox21.Focus()

        If KeyAscii = 42 Then

            ' The '*' lookup over VENTAS gets no voucher type, so it is not narrowed the way the
            ' Validated check is.
            Buscar_Tabla_Ultimo("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "Ventas", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter on the last filter box moves focus to the report button.
        If KeyAscii = 13 Then Button2.Focus()

        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "Ventas", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                TextBox22.Tag = Campo_clave_tablas
                TextBox22.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox8.Text <> "" Then
            ' Checks the typed number against SUCURSAL.
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, EmpCodigo, True)
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            ' Runs even after a failed check, when Text has just been set to "", so the row then
            ' receives an empty value.
            detEntrega.Rows(Linea - 1).Item("Sucursal") = TextBox8.Text
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim MyGrid As DataGrid

            MyGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            ' A click outside any data row gives a hit-test Row of -1.
            myHitTest = MyGrid.HitTest(e.X, e.Y)
            ' Any exception while reading the cell or loading the line is caught and shown in a
            ' message box.
            Linea_1 = dgDetVentas(myHitTest.Row, 0)
            dgDetVentas.Select(myHitTest.Row)

            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub


    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Resets the view: shows Panel2 and both delete buttons, empties dgDetEntregas and hides
        ' GroupBox3.
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim MyGrid As DataGrid

            MyGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = MyGrid.HitTest(e.X, e.Y)
            ' Same pattern as dgDetVentas_MouseUp, feeding Linea_2 and CargarLinea2.
            Linea_2 = dgDetEntregas(myHitTest.Row, 0)
            dgDetEntregas.Select(myHitTest.Row)
            CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Modal confirmation; only a Yes result goes on to delete.
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Single-delivery delete: passes 3 as the third argument, TextBox1.Text as the first
            ' and TextBox28.Text as the seventh; a True result means the delete succeeded.
            If Me.sentEntregaMercaderia.EliminarNuevaEntrega(TextBox1.Text, TextBox25.Tag, 3, EmpCodigo, 0, UsuCodigo, TextBox28.Text, "", "") Then
                Mensaje("Registro eliminado correctamente")
                ' On success the detail, the sales detail and the delivery fields are reloaded or
                ' cleared in this order.
                CargarDetalle(0)
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea eliminar todas las entregas de este producto"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Differs from Borrar2_Click_1 only in the arguments: 3 becomes 2, TextBox1.Text
            ' becomes Val(TextBox4.Tag), and TextBox28.Text becomes 0.
            If Me.sentEntregaMercaderia.EliminarNuevaEntrega(Val(TextBox4.Tag), TextBox25.Tag, 2, EmpCodigo, 0, UsuCodigo, 0, "", "") Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle(0)
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frm.Dispose()
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Dim i As Integer
        Dim codSuc As String = ""
        If CheckBox1.Checked = True Then
            ' 1-based loop over detEntrega rows, read through index i - 1; an empty table does
            ' nothing.
            For i = 1 To detEntrega.Rows.Count
                codSuc = detEntrega.Rows(i - 1).Item("Sucursal")
                ' With SucCodigo 17 only rows whose Sucursal is "001" are filled; with any other
                ' value only "002" rows are. For example, with SucCodigo 5 and rows "001" and
                ' "002", only the second row changes.
                If SucCodigo = 17 Then
                    If codSuc = "001" Then
                        ' Marks the row fully delivered: delivered quantity equals the sold
                        ' quantity, and pending becomes 0.
                        detEntrega.Rows(i - 1).Item("CantidadEntregada") = detEntrega.Rows(i - 1).Item("CantidadVentas")
                        detEntrega.Rows(i - 1).Item("Pendientes") = 0
                    End If
                Else
                    If codSuc = "002" Then
                        detEntrega.Rows(i - 1).Item("CantidadEntregada") = detEntrega.Rows(i - 1).Item("CantidadVentas")
                        detEntrega.Rows(i - 1).Item("Pendientes") = 0
                    End If
                End If

            Next
        Else
            ' Unchecking does not undo the filled quantities; it only moves focus.
            TxtMoneda4.Focus()
        End If
    End Sub

End Class
End Namespace
