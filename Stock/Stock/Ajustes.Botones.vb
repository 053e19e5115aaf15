' Wires the form's buttons, hover images and keystrokes to record actions, lookup dialogs and the
' editing of detail lines held in the detAjustes table. Lookups go through BuscarCodigo:
' buscar_producto and buscar_tabla fill the shared search fields, show the dialog and leave the
' chosen key in Campo_clave_tablas. The caller then passes that key to DsRecorrerTabla and binds
' the returned code into a text box. Clicking a grid row stores its line number in Linea, which
' EliminarDetalle later uses to delete that row, renumber the rest and recompute totals through
' MakeTotales. MonedaPredeterminada must put the currency key in TextBox6.Tag before DecimalMoneda
' and MonedaCotizacion read it.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each toolbar button only forwards to a same-named routine of the form, so the real behaviour
    ''' of saving, cancelling, deleting and moving between records lives in those routines.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Grabar()

    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Writes "linea" into txtFocus and then focuses that control. Enter in TextBox9, TxtMoneda3
    ''' and TxtMoneda6 takes the same two steps, so all of these paths end in the same handling of
    ''' the current line.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Runs the product lookup and puts the cursor back in the product code box so entry of the
    ''' line can go on.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus() 'CODIGO PRODUCTO
    End Sub
    ''' <summary>
    ''' Lets the user pick a product, then rebinds TextBox9 to the barcode of that product.
    ''' buscar_producto leaves the chosen CODPRODUCTO in Campo_clave_tablas, and DsRecorrerTabla
    ''' returns a DataSet whose "Table" exposes the code as NUMCODIGO.
    ''' </summary>
    Sub buscar()
        Dim ds As New DataSet

        buscar_producto()

        ' The old bindings must be removed first, because adding a second Text binding to the same
        ' control raises an error in Windows Forms.
        TextBox9.DataBindings.Clear() 'codigo producto

        ds.Dispose()
        ds.Clear()

        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

    Sub buscar_producto()
        Dim _buscarcodigo As New BuscarCodigo
        Dim _funcion As New Funcion.Funcion
        ' The key is reset before the dialog opens, so a cancelled search leaves 0 rather than the
        ' product picked last time.
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' The displayed text joins product, rubro, color and talle. ISNULL keeps the text non-null
        ' when the outer joins find no color or talle for a product.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' Only active products are offered. The clause is left open after "CODEMPRESA =", and the
        ' company value is not added here.
        _buscarcodigo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        _buscarcodigo.Text = "PRODUCTOS"
        _buscarcodigo.ShowDialog()
        If _buscarcodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim obj As parametros
            obj = _buscarcodigo.ResultadoBusqueda
            Campo_clave_tablas = obj.CodBuscar

        End If
        _buscarcodigo.Dispose()

    End Sub
    Private Sub Copiar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.Click
    End Sub
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"

            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim ds As New DataSet
                Dim contador As Integer
                Dim num_detalle_borrar As Integer
                ' Linea is cleared at once, so later calls do nothing until another row is
                ' clicked.
                num_detalle_borrar = Linea - 1
                Linea = 0


                Try
                    ' An index outside the table raises here, and the user is asked to select a
                    ' line instead of the error propagating.
                    detAjustes.Rows(num_detalle_borrar).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                ' Rewrites Lin for every row the table still counts, numbering from 1, so the line
                ' numbers follow the row order again.
                For contador = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(contador)("Lin") = contador + 1
                Next
                ' Resets the detail editing state and recomputes the quantity and amount totals
                ' from the remaining rows.
                EstadoDetalle = 0
                MakeTotales()
            Else

                ' On No, the highlight is removed and focus goes back to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            ' Both answers clear the detail entry fields before the dialog is disposed.
            limpiarDetalle()

            frm.Dispose()
        End If

        ' The grid is rebound whatever the outcome. With rows left, the current cell moves to the
        ' last line; with none, the styles and the source are dropped so the grid shows empty.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detAjustes")
            Dim _fila As Integer = detAjustes.Rows.Count - 1
            Dim cell1 As New DataGridCell(_fila, 0)

            dgDetalle.CurrentCell = cell1
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each button is drawn twice. MouseMove over the first image hides it and shows the second,
    ''' and MouseLeave on the second swaps them back, so the Click handlers are attached to Nuevo2,
    ''' Zoom2, Volcar2 and Borrar2.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' The five detail entry fields all call MoverLinea, passing True when they gain focus and
    ''' False when they lose it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Passes the text "agregarNuevoDetalle()" through txtFocus in the same way the Volcar and
    ''' Enter paths pass "linea".
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' General form of buscar_producto for a single table, with no joins and no WHERE filter. The
    ''' arguments fill the shared search fields, and the picked key is left in Campo_clave_tablas,
    ''' or 0 when the dialog is cancelled.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim _buscarcodigo As New BuscarCodigo
        Dim _funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        _buscarcodigo.Text = nombre_tabla
        _buscarcodigo.ShowDialog()
        If _buscarcodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim obj As parametros
            obj = _buscarcodigo.ResultadoBusqueda
            Campo_clave_tablas = obj.CodBuscar

        End If
        _buscarcodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox3. The asterisk (character code 42) opens the SUCURSAL lookup and
    ''' rebinds the box to the NUMSUCURSAL of the chosen CODSUCURSAL. Val turns the stored key into
    ''' a number, so a cancelled search queries key 0.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox3.Focus()
        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

            TextBox2.DataBindings.Clear() 'id sucursal


            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), EmpCodigo)

            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            ' Marking the key as handled stops the asterisk itself from being typed into the box.
            e.Handled = True
        End If

        ' A null character is swallowed in the same way by every KeyPress handler here.
        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Down follows the same order as Enter, and Up from the first header field wraps to TextBox4.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown


        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox2, applied to TIPOCOMPROBANTE. The asterisk binds the NUMTIPOCOMPRO
    ''' of the picked CODCOMPROBANTE, and Enter moves on to the number in TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox4.Focus() 'NUMERO 
        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            TextBox3.DataBindings.Clear() 'tipo de comprobante


            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)

            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Enter continues the header chain: TextBox4 goes to TextBox5, and TextBox5 goes to TextBox8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox5.Focus() 'FECHA
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox8.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' The asterisk opens BuscarProductos only while a record is being edited (cmdGrabar enabled),
    ''' but it is swallowed in either case. Enter ends the line through txtFocus.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 42 Then
            If cmdGrabar.Enabled Then

                BuscarProductos()
            End If
            e.Handled = True
        End If
        If tecla = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Up and Down move around a ring of detail fields: TextBox9, TxtMoneda3, TxtMoneda4,
    ''' TxtMoneda6 and back to TextBox9. Up goes the other way around.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TxtMoneda3.Focus() ''CANTIDAD
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' TextBox10 sits outside the ring. Up returns to TextBox9, and both Down and Enter go to
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox10.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus() ''CANTIDAD
        End Select
    End Sub

    ''' <summary>
    ''' Enter in TxtMoneda3 ends the line at once, while Enter in TxtMoneda4 first moves on to
    ''' TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda3.KeyDown


        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TxtMoneda6.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda4.KeyDown


        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()

        End Select
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed type code against TIPOCOMPROBANTE and shows whatever text the check
    ''' returns. The numbering step below runs only in edit mode and when TextBox3.Tag holds a
    ''' non-zero key.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If cmdGrabar.Enabled = True And (Not TextBox3.Tag = 0) Then
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            nomImpresora = ""
            Try
                ' Asks sentdetpc.Ultimo for the last number used by this type for the machine,
                ' company and branch. When the save button reads "&Grabar", the next number is
                ' that value plus one; for example, a last number of 57 gives 58.
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        If cmdGrabar.Text = "&Grabar" Then
                            numero = dr.Item("ultimo") + 1
                            TextBox4.Text = numero
                        End If
                        ' Outside the "&Grabar" state, the box receives the numero the form
                        ' already holds.
                        TextBox4.Text = numero
                    End While
                Catch
                    ' A failure while reading, or while opening the reader, empties TextBox4, and
                    ' the check below then treats the type as having no range.
                    TextBox4.Text = ""
                Finally
                    dr.Close()
                End Try
            Catch
                TextBox4.Text = ""
            End Try
            ' An empty number means the type has no numbering range. The type is rejected and
            ' cleared, and focus returns to TextBox3 so that another type must be chosen.
            If TextBox4.Text = "" Then
                Mensaje("Este comprobante no tiene un rango de numero asignado")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
                TextBox3.Focus()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Looks up NUMAJUSTE within this company and comprobante type. The type condition is appended
    ''' to the company argument as extra SQL text. A count above zero while creating a new record
    ''' means the number is already taken, so the box is cleared and focused again.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then

            If TextBox4.Text <> "" Then
                Dim resultado As Long
                resultado = sentFuncion.Validar_Tabla("CODAJUSTE", "Ajuste", "NUMAJUSTE", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")
                If resultado > 0 Then
                    If cmdGrabar.Text = "&Grabar" Then
                        Mensaje("Número de Comprobante ya Existe.!!!")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                End If

            End If

        End If
    End Sub


    ''' <summary>
    ''' Binds the default concept chosen by sentFuncion.Predeterminado (ordered by PRIORIDAD) to
    ''' TextBox7's text and tag and to Label29. Errors are swallowed, and only the final empty check
    ''' reports that no default exists.
    ''' </summary>
    Private Sub ConceptoPredeterminado()
        Try
            Dim ds7 As New DataSet
            ds7 = sentFuncion.Predeterminado("CODCONCEPTO", "NUMCONCEPTO", "DESCONCEPTO", "CONCEPTO", EmpCodigo, "PRIORIDAD")

            TextBox7.DataBindings.Clear() 'codigo concepto
            Label29.DataBindings.Clear() 'Descripcion concepto

            Label29.DataBindings.Add(New Binding("Text", ds7, "Table.DESCONCEPTO"))  'Descripcion concepto
            TextBox7.DataBindings.Add(New Binding("Text", ds7, "Table.NUMCONCEPTO"))  'codigo concepto
            TextBox7.DataBindings.Add(New Binding("Tag", ds7, "Table.CODCONCEPTO")) 'Id concepto

        Catch
        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe un concepto predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the default currency's number and key into TextBox6 and copies the key to codmoneda.
    ''' It then sets decimals and loads the exchange rate. The order matters because those three
    ''' calls read TextBox6.Tag. Any failure clears the currency to key 0 and empty text.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds6 As New DataSet

            ds6 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear() 'codigo de moneda
            TextBox6.DataBindings.Add(New Binding("Text", ds6, "Table.NUMMONEDA")) 'Numero de moneda
            TextBox6.DataBindings.Add(New Binding("Tag", ds6, "Table.CODMONEDA")) 'ID de moneda
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Loads the two sale rates for the currency in TextBox6.Tag on the date in TextBox5, binds
    ''' them to TxtMoneda1 and TxtMoneda2, and passes each text through TextoSQL. If either box ends
    ''' up empty, because no rate exists or an error occurred, the user is asked to load one for
    ''' that date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds6 As New DataSet

            ds6 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text) 'ID MONEDA


            TxtMoneda1.DataBindings.Clear() 'txCoti1
            TxtMoneda2.DataBindings.Clear() 'txCoti2

            TxtMoneda1.DataBindings.Add(New Binding("Text", ds6, "Table.Cotizacion1venta"))  'txCoti1
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds6, "Table.Cotizacion2venta"))  'txCoti2

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally


            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The rate boxes show CANDECIMALESIMPORTE decimals when DecimalPrincipal is true for the
    ''' company, and whole numbers otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()

        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0


        End If

    End Sub
    ''' <summary>
    ''' Same lookup as MonedaCotizacion, but for the product currency key in TextBox10.Tag, showing
    ''' only the first sale rate in TxtMoneda15. The binding is cleared straight after being added,
    ''' so the box keeps the loaded text but no longer follows the DataSet.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds21 As New DataSet

        'Esto muestra la cotizacion de la moneda del producto
        ds21 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds21, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' The DECIMALES value of the header currency acts only as a flag. A value of 0 gives
    ''' whole-number amounts, and any other value gives CANDECIMALESIMPORTE places on every amount
    ''' box listed below; for example, DECIMALES 2 still yields CANDECIMALESIMPORTE, not 2.
    ''' </summary>
    Public Sub DecimalMoneda()
        'Aqui trae los decimales de la moneda que esta en el comprobante
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0

        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda21.TxtMonedaDecimales = canDecimales
        TxtMoneda18.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales
    End Sub
    ''' <summary>
    ''' Applies the same flag rule to the product currency in TextBox10.Tag, using the lookup result
    ''' directly as the condition.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        'Aqui trae los decimales de la moneda del producto
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outside edit mode, a click only sends focus to cmdNuevo. When COMPRA is 0, the hit test
    ''' turns the mouse position into a row, that row's first column becomes Linea, the row is
    ''' highlighted, and CargarLinea loads it. A click outside any row raises inside the Try and is
    ''' ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        ElseIf COMPRA = 0 Then

            ' 1. de donde salió el Evento?
            Try
                Dim grid As DataGrid = sender

                Dim HTI As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)

                Linea = dgDetalle.Item(HTI.Row, 0)


                dgDetalle.Select(HTI.Row)

                CargarLinea()
            Catch
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Sums Total and cantidad over every row of detAjustes into TxtMoneda12 and TxtMoneda26,
    ''' passing each text through TextoSQL. For example, rows with cantidad 3 and 2 and totals 30
    ''' and 20 give 5 and 50.
    ''' </summary>
    Private Sub MakeTotales()
        Dim SubT, SubC As Decimal
        Dim indice As Integer
        Dim auxT, auxC As Decimal

        For indice = 1 To detAjustes.Rows.Count
            auxT = detAjustes.Rows(indice - 1)("Total")
            SubT = SubT + auxT
            auxC = detAjustes.Rows(indice - 1)("cantidad")
            SubC = SubC + auxC
        Next

        TxtMoneda26.Text = SubC
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        TxtMoneda12.Text = SubT
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub


End Class
End Namespace
