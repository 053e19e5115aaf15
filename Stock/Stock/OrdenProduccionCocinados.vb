' Drives the data entry of a production order form: header fields (branch, voucher type and
' number, supplier, date, currency and two amounts), recipe products with their quantities, and a
' raw-material grid whose selected row fills the source-branch, product and quantity fields. Up
' and Down arrows move focus around a closed ring of these fields. KeyPress handlers drop
' characters missing from StringCadena, use Enter to advance, and use '*' to open a lookup whose
' choice comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. The caption and Enabled state of cmdGrabar select the mode:
' '&Grabar' for a new order, '&Grabar Mod.' for changing one. Validating the branch sets
' codSucursalPertenece, which validating the voucher type then needs to read this machine's next
' number and printer from DETPC, so the branch must be settled first.
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class OrdenProduccionCocinados
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the clicked raw-material row into the entry fields, but only while saving is enabled;
    ''' otherwise the click just sends focus to cmdNuevo.
    ''' </summary>
    Private Sub dgMateriaPrima_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMateriaPrima.MouseUp
        If cmdGrabar.Enabled = True Then

            Try

                ' In new-order mode the row can be edited; any other caption locks the branch,
                ' product and quantity fields instead.
                If cmdGrabar.Text = "&Grabar" Then

                    ' A row with no branch yet (CODSUCURSAL that Val reads as 0) leaves the branch
                    ' field open for a '*' lookup and starts focus there; a row that already has
                    ' one shows it read-only and jumps to the quantity.
                    If Val(Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL")) = 0 Then
                        Me.TextBox6.ReadOnly = False
                        TextBox6.Tag = "0"
                        TextBox6.Text = ""
                        Label15.Text = ""
                        TextBox14.Tag = Val(Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODPRODUCTO"))
                        TextBox14.Text = Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODIGOBARRA")
                        Label20.Text = Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("PRODUCTO")
                        TextBox6.Focus()
                    Else
                        Me.TextBox6.ReadOnly = True
                        TextBox6.Tag = "0"
                        TextBox6.Text = ""
                        Label15.Text = ""
                        TextBox14.Tag = "0"
                        TextBox14.Text = ""
                        Label20.Text = ""
                        ' The branch key stays in Tag, while the visible text is the branch number
                        ' fetched from SUCURSAL by that key, not the key itself.
                        TextBox6.Tag = Val(Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL"))
                        TextBox6.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox6.Tag, EmpCodigo)
                        Label15.Text = Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("SUCURSAL")
                        TextBox14.Tag = Val(Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODPRODUCTO"))
                        TextBox14.Text = Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("CODIGOBARRA")
                        Label20.Text = Me.dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("PRODUCTO")
                        Me.TxtMoneda10.Focus()
                        Me.TxtMoneda10.SelectAll()
                    End If


                    Dim cadenacantidad As String = ""
                    ' The row's quantity is read as a string and handed to TxtMoneda10 through
                    ' TextoSQL rather than assigned to Text.
                    cadenacantidad = dtMateriaPrima.Rows(Me.dgMateriaPrima.CurrentRowIndex).Item("cantidad")
                    Me.TxtMoneda10.TextoSQL(cadenacantidad)
                Else

                    Me.TextBox6.ReadOnly = True
                    Me.TextBox14.ReadOnly = True
                    Me.TxtMoneda10.ReadOnly = True

                End If
            Catch ex As Exception
                ' Any failure while reading the row resets the branch and product fields to empty
                ' text with keys of '0', empties the quantity and sends focus back to the recipe
                ' product field.
                Me.TextBox6.ReadOnly = True
                Me.TextBox6.Tag = "0"
                Me.TextBox6.Text = ""
                Me.Label15.Text = ""
                Me.TextBox14.Tag = "0"
                Me.TextBox14.Text = ""
                Me.Label20.Text = ""
                Me.TxtMoneda10.Text = ""
                Me.TextBox9.Focus()
            Finally
                ' SeleccionarMateriaPrima runs after every click made while saving is enabled,
                ' whether the row loaded or failed.
                SeleccionarMateriaPrima()
            End Try
            ' Select-all on the quantity also runs in both outcomes, so typing replaces the
            ' previous amount.
            Me.TxtMoneda10.SelectAll()
        Else
            Me.cmdNuevo.Focus()


        End If
    End Sub


    ''' <summary>
    ''' The arrow-key handlers link the fields into one ring: TextBox2, TextBox3, TextBox4,
    ''' TextBox5, Fecha1, TextBox7, TextBox8, TxtMoneda1, TxtMoneda2, TextBox9, TxtMoneda3,
    ''' TxtMoneda4 and back to TextBox2; Down follows this order and Up reverses it.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox4.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox5.Focus()
        End If
    End Sub

    Private Sub TextBox5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.Fecha1.Focus()
        End If
    End Sub

    Private Sub Fecha1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox5.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox7.Focus()
        End If
    End Sub

    Private Sub TextBox7_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.Fecha1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox8.Focus()
        End If
    End Sub

    Private Sub TextBox8_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda2.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox9.Focus()
        End If
    End Sub
    Private Sub TextBox9_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Last link of the ring: Down wraps back to TextBox2, the first header field.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The KeyPress handlers that check StringCadena share one pattern: a character not in
    ''' StringCadena is zeroed and swallowed, Enter moves on, and '*' (code 42) runs a lookup whose
    ''' result is copied only when a row was picked, that is, when Campo_clave_tablas is non-zero.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Me.TextBox3.Focus()
            End If
            If Tecla = 42 Then
                ' Branch lookup: the key goes to Tag, the branch number to Text and the
                ' description to Label2; TextBox2_Validated later derives codSucursalPertenece
                ' from that Tag.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label2.Text = Campo_descripcion_tablas
                End If
                ' Marking '*' handled keeps the asterisk itself out of the box after the lookup.
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter skips TextBox4, whose number is filled by TextBox3_Validated rather than
            ' typed.
            If Tecla = 13 Then
                Me.TextBox5.Focus()
            End If
            If Tecla = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox3.Tag = Campo_clave_tablas
                    Me.TextBox3.Text = Campo_numero_tablas
                    Me.Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else

            If Tecla = 13 Then
                Me.Fecha1.Focus()
            End If
            If Tecla = 42 Then

                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0L, "100")

                If Campo_clave_tablas <> 0 Then
                    Me.TextBox5.Tag = Campo_clave_tablas
                    Me.TextBox5.Text = Campo_numero_tablas
                    ' The supplier label is rebuilt from PROVEEDOR as surname plus first name,
                    ' instead of the lookup's single description column.
                    Me.Label7.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)

                End If
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' The date box uses its own character set instead of StringCadena: digits, '/', '*',
        ' Backspace (8), Enter (13) and space.
        Dim Numeros As String = "0123456789/*" & Chr(8) & Chr(13) & Chr(Keys.Space)
        If InStr(Numeros, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Me.TextBox7.Focus()
            End If
            If Tecla = 42 Then
                ' '*' shows the date control's own Mensaje text in the popup; this branch does not
                ' set Handled.
                Mensaje(Me.Fecha1.Mensaje, WinPopup1)
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' Enter jumps straight to TextBox9, passing over TextBox8 and both amount fields.
                Me.TextBox9.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Me.TxtMoneda1.Focus()
            End If
            ' The currency lookup opens only while TextBox8 is editable.
            If Tecla = 42 And TextBox8.ReadOnly = False Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox8.Tag = Campo_clave_tablas
                    Me.TextBox8.Text = Campo_numero_tablas
                    Me.Label11.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filter here: Tecla only comes from the key itself, so the Tecla = 0 test
    ''' catches just a NUL character and Enter is the only key acted on.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            Me.TextBox9.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            Me.TextBox9.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' Enter on an empty product field ends line entry: focus goes to the save button
                ' when saving is enabled, otherwise to cmdNuevo.
                If Me.TextBox9.Text = "" Then
                    If cmdGrabar.Enabled = True Then
                        cmdGrabar.Focus()
                    Else
                        cmdNuevo.Focus()
                    End If

                Else
                    ' With a product present, Enter moves on to its quantity in TxtMoneda3.
                    Me.TxtMoneda3.Focus()
                End If
            End If
            If Tecla = 42 Then
                ' Lists only products with an active recipe (PF.ESTADO = 1) for the company,
                ' showing recipe number and recipe date as dd/mm/yyyy (CONVERT style 103).
                Buscar_TablaF9("PRODUCTOS P INNER JOIN PRODUCCIONRECETA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Receta", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.NUMRECETA)", "Receta Nº", "CONVERT(VARCHAR, PF.FECHARECETA, 103)", "Fecha", "", "", "", "", "", 0)
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox9.Tag = Campo_clave_tablas
                    Me.TextBox9.Text = Campo_numero_tablas
                    ' The lookup text is the product barcode (P.CODIGOBARRA), so the description
                    ' is fetched separately by key; TextBox15 takes Campo1_clave from the same
                    ' lookup.
                    Me.TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    Me.TextBox15.Text = Campo1_clave

                End If
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then

            ' Enter on the quantity commits the line; focus returns to TextBox9 first so the next
            ' product can be typed straight away.
            Me.TextBox9.Focus()
            If Me.cmdGrabar.Text = "&Grabar" Then
                AgregarProductos()

            ElseIf Me.cmdGrabar.Text = "&Grabar Mod." Then

                ' In modification mode the product table and grid style are rebuilt and rebound
                ' before AgregarNuevosProductos adds the line, and the grid's current cell then
                ' moves to column 0 of the last row.
                MakeDatasetProductos()
                MakeStyleProductos()

                Me.dgProductos.DataSource() = Me.dtProductos
                AgregarNuevosProductos()
                ' For example, with 4 rows the current cell becomes (3, 0); with no rows the row
                ' index is -1.
                Dim row As Integer = dtProductos.Rows.Count - 1
                Dim col As Integer = 0
                Dim cell As New DataGridCell(row, col)
                dgProductos.CurrentCell = cell
                ' Focus is set again after the grid work so entry continues on the product field.
                Me.TextBox9.Focus()
            End If

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Only Enter and '*' are acted on; every other key is swallowed, so the source branch can be
    ''' set only through the lookup.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            Me.TextBox9.Focus()
            e.Handled = True
        ElseIf Tecla = 42 Then

            ' The dates are compared as text: when Fecha1 is not today, each branch's stock at
            ' that date comes from DBO.FN_STOCK_SUCURSAL with CODPOLLITO and CODPOLLO; on today's
            ' date the stored PS.CANTIDAD is shown and branches without a positive quantity are
            ' left out.
            If Fecha1.FechaCadena <> Now.ToShortDateString Then
                ' Both lists hold only branches carrying the product in TextBox14.Tag and exclude
                ' branches whose CODSUCURSALPERTENECE (0 when null) equals the order's branch key
                ' in TextBox2.Tag.
                Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", " S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", " PS.CODPRODUCTO = " & TextBox14.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND S.CODEMPRESA = ", "", "", "ISNULL(DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0)", "Cantidad", "", "", "", "", "", "", "", "", 0L, "100")

            Else
                Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", " S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", " PS.CODPRODUCTO = " & TextBox14.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND PS.CANTIDAD > 0 AND CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "", "", 0L, "100")

            End If
            ' Only the branch key, number and description are copied back; the quantity column is
            ' shown for choosing but not taken.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas

                Me.Label15.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        Else
            e.Handled = True
        End If


    End Sub



    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the branch through validacion_codigo_tabla_dependiente and shows whatever message
        ' it returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox2.Text <> "" Then
            ' codSucursalPertenece becomes the parent branch, or the branch itself when it has
            ' none: branch 5 under branch 2 gives 2, and branch 2 with a null parent also gives 2.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox2.Tag
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated


        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Numbering and printer setup run only for a new order on an editable voucher field; every
        ' other case clears the printer name and number in the Else branch.
        If Me.cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Me.cmdGrabar.Text <> "&Grabar Mod." Then

            ' A voucher type whose PRODUCCIONES flag reads '0' is rejected and focus stays on the
            ' field; this branch leaves the voucher text in place.
            If TextBox3.Tag <> 0 Then
                Dim Valor_Comprobante As String = "0"
                Valor_Comprobante = funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                If Valor_Comprobante = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If

            ' Reset before the lookups so no earlier voucher's printer survives a failed lookup.
            nomImpresora = ""
            Dim errorConsulta As Boolean = False
            Try

                ' The key-column argument packs the branch and voucher conditions ahead of IP, so
                ' the DETPC row is picked by codSucursalPertenece, voucher type and this machine's
                ' IpMaquina together.
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                ' ULTIMO is read only if it exists for that row; otherwise the number stays blank.
                If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                    TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Else
                    TextBox4.Text = ""
                End If

                If TextBox4.Text <> "" Then
                    ' The next number is the last used plus one and must not exceed RANGO2: last
                    ' 150 with RANGO2 200 gives 151, while last 200 gives 201 and the number is
                    ' blanked.
                    Me.TextBox4.Text = Val(Me.TextBox4.Text) + 1

                    If Val(Me.TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        Me.TextBox4.Text = ""
                    End If

                End If

            Catch

                ' Any lookup failure clears the voucher. Because the number is blank as well, the
                ' Finally block also clears it and returns focus to the voucher field, without its
                ' no-range message.
                errorConsulta = True
                Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                nomImpresora = ""
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
                TextBox4.Text = ""

            Finally
                ' A blank number, whether from a missing range, an exhausted range or a failed
                ' lookup, clears the whole voucher and returns focus to it.
                If TextBox4.Text = "" Then
                    If Not errorConsulta Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    End If
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                    TextBox3.Focus()

                Else


                    ' With a number in hand, the printer name must be neither blank nor '0' and
                    ' must be one the system reports as valid; an invalid printer clears
                    ' nomImpresora but keeps the voucher and its number.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim pd As New System.Drawing.Printing.PrintDocument
                        pd.PrinterSettings.PrinterName = nomImpresora
                        If pd.PrinterSettings.IsValid = False Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        ' The PrintDocument serves only this validity check and is disposed right
                        ' away.
                        pd.Dispose()
                    End If
                End If

            End Try

        Else
            ' Outside new-order entry no printer or number is prepared.
            nomImpresora = ""
            TextBox4.Text = ""
        End If
    End Sub


End Class


End Namespace
