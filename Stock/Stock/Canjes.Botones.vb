' Code behind the stock swap (Canjes) form: toolbar, hover-image, keyboard and validation
' handlers, plus routines that set how many decimals each amount field shows. Enter moves focus
' forward through the header fields and then through each detail line. The arrow keys move up and
' down the same path. A '*' key opens the shared Buscar_Tabla lookup, and the handler then reads
' the chosen row back from the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. The field manejavenc is written by the product handlers and
' decides where focus goes after the product code.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports BD.BaseDato
Imports Funcion.Funcion
Imports Tipos.Tipos
Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form

#Region "Cotizacon Moneda Producto"
    ''' <summary>
    ''' Loads the selling quote (Cotizacion1Venta) for the company, the currency key held in
    ''' TextBox7.Tag and the date text from Fecha1, and shows it in TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim CotizacionMonedaProd As New DataSet
        CotizacionMonedaProd = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        ' "Table.Cotizacion1Venta" means the Cotizacion1Venta column of the DataTable named
        ' "Table", which is the default name a DataAdapter Fill gives. The binding reads the value
        ' of the current row, which is the first row of a fresh DataSet.
        TxtMoneda15.DataBindings.Add(New Binding("Text", CotizacionMonedaProd, "Table.Cotizacion1Venta"))
        ' Removing the binding right after adding it keeps the value just copied into Text but
        ' unlinks the box from the DataSet, so later typing is not pushed back into it and the
        ' next call can bind again.
        TxtMoneda15.DataBindings.Clear()
        ' The bound text is passed on to TextoSQL. This is the point where the loaded quote is
        ' finally applied to the control.
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
#End Region
#Region "Decimales Monedas"
    ''' <summary>
    ''' Sets decimal places for the amount fields. TxtMoneda1 and TxtMoneda2 follow the company-wide
    ''' setting. TxtMoneda4, TxtMoneda5, TxtMoneda6 and txtPrecio follow the currency whose key is
    ''' in TextBox5.Tag.
    ''' </summary>
    Private Sub DecimalMonedas()
        ' When the company does not use decimals in its main currency, both quote boxes are forced
        ' to whole numbers. Otherwise they take the global amount-decimals setting.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        ' Reads the DECIMALES column of MONEDA for the currency in TextBox5.Tag. Only the exact
        ' text "0" means whole numbers. Any other returned value gives CANDECIMALESIMPORTE places.
        ' For example, "0" sets all four fields below to 0 decimals, while "1" sets them to
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            ' Candecimales is stored on the form as well as applied below, so later code can reuse
            ' the same precision for this currency.
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub
#End Region
#Region "Decimales Cotizacion Producto"
    ''' <summary>
    ''' Same "0"-means-no-decimals rule as DecimalMonedas, but for the product's currency in
    ''' TextBox7.Tag. It is applied to TxtMoneda15, TxtMoneda18 and TxtMoneda8. The test is written
    ''' as &lt;&gt; "0", so the two branches are swapped compared with the routine above.
    ''' </summary>
    Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The toolbar handlers below only forward to the form's matching Nuevo, Modificar, Grabar,
    ''' Cancelar, Eliminar, navigation and Buscar routines, so any change in behaviour belongs in
    ''' those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub

    ''' <summary>
    ''' Requests a detail-line action indirectly: the command text "linea" is written into txtFocus
    ''' and focus is moved there. This is the same request that pressing Enter in TxtMoneda5 makes,
    ''' so both paths run identical logic.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Same indirect request through txtFocus, with the text "agregarNuevoDetalle()". The method
    ''' has no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the add action, deleting a detail line calls EliminarDetalle directly instead of
    ''' going through txtFocus.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 form a hover pair: moving over Volcar1 swaps in Volcar2, and leaving
    ''' Volcar2 swaps back. Only Volcar2 handles Click, so a click always lands on the hover
    ''' version.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub

    ''' <summary>
    ''' Same hover swap for the delete button. Borrar2 is the one that carries the Click handler.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True

    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False

    End Sub
    ''' <summary>
    ''' Branch key field. Keys are filtered against StringCadena, Enter advances to TextBox2, and
    ''' '*' opens the SUCURSAL lookup. Enter and '*' must themselves be in StringCadena, or they are
    ''' swallowed before these checks run.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not found, so any key outside StringCadena is
        ' turned into 0 and marked handled below. That means it never reaches the text box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then

                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Buscar_Tabla reports a pick through Campo_clave_tablas. A value of 0 means
                ' nothing was chosen, so the fields keep their old values. CDbl needs that value
                ' to be numeric.
                If CDbl(Campo_clave_tablas) <> 0 Then
                    ' Tag keeps the internal key used by later queries, Text shows the user-facing
                    ' number and the label shows the description. The other lookups follow this
                    ' same split.
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                ' Marking '*' as handled stops the asterisk from being typed into the box after
                ' the lookup closes.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Supplier field, with the same filter and lookup pattern over PROVEEDOR, using APELLIDO as
    ''' the description. Like TextBox1, Enter goes to TextBox2, and both boxes share the same up and
    ''' down neighbours in the arrow handlers.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then

                Call Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Second branch field, also checked against SUCURSAL. Enter moves on to the voucher-type
    ''' field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then

                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type field. It has no StringCadena filter, so every character is accepted. The
    ''' KeyAscii = 0 check only catches a NUL character here.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then

            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the first date moves to TextBox9, skipping TextBox4 even though the arrow keys pass
    ''' through it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

    End Sub
    ''' <summary>
    ''' Enter in either quote box jumps straight to the product code in TextBox6 to start detail
    ''' entry.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Transfer field. '*' lists transfers joined to their destination branch, filtered on voucher
    ''' type 95, ESTADOCANJE = 0 and the supplier chosen in TextBox11. The supplier therefore has to
    ''' be filled in first for the list to match.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then

                ' CLng(Val(CStr(Tag))) always yields a number, so the SQL text stays numeric. A
                ' Tag of "17" gives "T.CODPROVEEDOR = 17", and a non-numeric Tag gives 0, which
                ' lists no supplier's transfers. The extra arguments add the transfer date,
                ' formatted with SQL Server style 103 (dd/mm/yyyy), as a "Fecha" column.
                Call Buscar_Tabla("TRANFERENCIA T INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.SUCURSALDESTINO", "DESSUCURSAL", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar Transferencia", _
                "CODCOMPROBANTE = 95 AND ESTADOCANJE = 0 AND T.CODPROVEEDOR = " & CLng(Val(CStr(TextBox11.Tag))) & " AND T.CODEMPRESA = ", _
                "CODTRANSFERENCIA, DESSUCURSAL, NUMTRANSFERENCIA, FECHATRANSFERENCIA", "", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "Fecha", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product-code field for the detail line. It has no StringCadena filter. It decides through
    ''' manejavenc whether the next stop is the expiry date (Fecha3) or the quantity field.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then

            ' The product lookup is offered only while cmdGrabar is enabled, which ties it to the
            ' form's editing state. The '*' is still swallowed either way.
            If cmdGrabar.Enabled = True Then
                Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", _
                      "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    ' The lookup's number column here is CODIGOBARRA, so the box shows the barcode
                    ' while TextBox7 receives the product description.
                    TextBox7.Text = Campo_descripcion_tablas
                    ' The company code is passed with an extra "AND PRODUCTOACTIVO = 1" appended,
                    ' so inactive products never report expiry handling.
                    manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            ' Enter reads manejavenc again from whatever barcode is currently typed, because the
            ' code may have been typed by hand rather than picked. A value of 1 sends focus to
            ' Fecha3, and any other value sends it to TxtMoneda3.
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the last amount of a line sends the "linea" command through txtFocus, the same one
    ''' Volcar2 sends.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Moving up from the first amount retraces the product's route. A product with expiry handling
    ''' goes back to TextBox36, and any other product goes back to the product code.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If manejavenc = 1 Then
                    TextBox36.Focus()
                Else
                    TextBox6.Focus()
                End If
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda4 wraps to the product code for the next line rather than going to
    ''' TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' TextBox4 is reachable only with the arrow keys, between the voucher type and the first date.
    ''' The Enter chain passes it by.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                If manejavenc = 1 Then
                    Fecha3.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so its up and down routing applies only when it is
    ''' subscribed with AddHandler.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validated runs after focus has left the box and validation passed. It checks the typed
    ''' number against SUCURSAL for the company, with access to the save button and the description
    ''' label. The result message is then shown through WinPopup1.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

    End Sub
    ''' <summary>
    ''' Same check against PROVEEDOR, showing the supplier surname in Label23.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Label23, "CODPROVEEDOR", "PROVEEDOR", "APELLIDO", "NUMPROVEEDOR", EmpCodigo), WinPopup1)

    End Sub
    ''' <summary>
    ''' Same SUCURSAL check for the second branch field, showing its name in Label3.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

    End Sub
End Class
End Namespace
