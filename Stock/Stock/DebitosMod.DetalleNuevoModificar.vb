' Backs the detail grid and document lifecycle of a sales debit form: styling the grid, moving one
' detail row between the detVentas table and the edit boxes, validating and committing a line,
' starting a new document, and voiding a saved one. A row reaches the text boxes through
' CargarLinea, goes back through agregarDetalle, which calls MakeDataSet(0) and then restyles and
' rebinds the grid. The text of txtFocus is shared state used as a command: Nuevo seeds it,
' agregarDetalle writes "nolimpia" when validation fails, and txtFocus_GotFocus reads it to decide
' what runs next. MakeDataStyle must run before the grid is bound to detVentas so the styled
' columns apply.
Imports BD.Datos
Imports Funcion.Funcion
Imports Reportes
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region


    'tabla de control del detalle

    Private Sub MakeDataStyle()
        ' The style only takes effect when the bound table is named "detVentas"; sorting is off so
        ' the grid rows stay in detVentas order, which the row-index lookups in CargarLinea and
        ' agregarDetalle depend on.
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detVentas"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim colStyle0 As New DataGridTextBoxColumn
        colStyle0.MappingName = "Lin"
        colStyle0.HeaderText = ""
        colStyle0.Width = 25
        ts1.GridColumnStyles.Add(colStyle0)


        Dim colStyle2 As New DataGridTextBoxColumn
        colStyle2.MappingName = "Codigo"
        colStyle2.HeaderText = "Codigo"
        colStyle2.Width = 100
        ts1.GridColumnStyles.Add(colStyle2)


        ' When maximized, the description column takes the width left after a fixed 770 pixels;
        ' the other columns add up to 595, so a 1280-pixel form gives it 510 pixels.
        If Me.WindowState = FormWindowState.Maximized Then
            Dim colStyle3 As New DataGridTextBoxColumn
            colStyle3.MappingName = "Descripcion"
            colStyle3.HeaderText = "Descripción"
            colStyle3.Width = Me.Width - 770
            ts1.GridColumnStyles.Add(colStyle3)
        Else
            Dim colStyle3 As New DataGridTextBoxColumn
            colStyle3.MappingName = "Descripcion"
            colStyle3.HeaderText = "Descripción"
            colStyle3.Width = 200
            ts1.GridColumnStyles.Add(colStyle3)
        End If


        Dim colStyle4 As New DataGridTextBoxColumn
        colStyle4.MappingName = "Cantidad"
        colStyle4.HeaderText = "Cantidad"
        colStyle4.Width = 70
        ts1.GridColumnStyles.Add(colStyle4)

        Dim colStyle41 As New DataGridTextBoxColumn
        colStyle41.MappingName = "DescuentoLinea"
        colStyle41.HeaderText = "Desc.(%)"
        colStyle41.Width = 70
        ts1.GridColumnStyles.Add(colStyle41)

        Dim colStyle5 As New DataGridTextBoxColumn
        colStyle5.MappingName = "Porcencomi"
        colStyle5.HeaderText = "Comis.(%)"
        colStyle5.Width = 70
        ts1.GridColumnStyles.Add(colStyle5)

        Dim colStyle6 As New DataGridTextBoxColumn
        colStyle6.MappingName = "Precioventabruto"
        colStyle6.HeaderText = "Precio"
        colStyle6.Width = 80
        ts1.GridColumnStyles.Add(colStyle6)

        Dim colStyle7 As New DataGridTextBoxColumn
        colStyle7.MappingName = "Exenta"
        colStyle7.HeaderText = "Exenta"
        colStyle7.Width = 90
        ts1.GridColumnStyles.Add(colStyle7)

        Dim colStyle8 As New DataGridTextBoxColumn
        colStyle8.MappingName = "Gravada"
        colStyle8.HeaderText = "Gravada"
        colStyle8.Width = 90
        ts1.GridColumnStyles.Add(colStyle8)

        ts1.SelectionBackColor = Color.PaleGreen

        ' The grid is display-only; lines are entered and changed through the text boxes below it.
        dgDetalle.ReadOnly = True

        ' The old styles are cleared first because this method runs again after each added line,
        ' and the collection would otherwise receive a second style with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub CargarLinea()
        ' Linea is 1-based, so row Linea - 1 is read; Tag keeps the product key and Text shows the
        ' visible code.
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1).Item("Descripcion")

        Dim varcantidad As Decimal
        varcantidad = detVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = varcantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim varcantidaddes As Decimal
        varcantidaddes = detVentas.Rows(Linea - 1).Item("DescuentoLinea")
        TxtMoneda29.Text = varcantidaddes
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        ' The product state is looked up by the key stored in Tag, so Tag must be set before this
        ' call.
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        TxtMoneda29.ReadOnly = False


        Dim vardes As Decimal
        vardes = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = vardes
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1).Item("Gravada")

        ' Totals are recomputed from the loaded values, then EstadoDetalle is set to 2, which
        ' other code reads to tell line editing apart from line entry.
        MakeTotales()

        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()

        ' An empty code box means no product was resolved, so the line is refused.
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank amounts become 0 so the CDbl calls below don't fail on empty text; the zero checks
        ' then reject them with a prompt.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CDbl(TxtMoneda3.Text) = 0 Then
            Me.Mensaje("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus to stop after this failure, leaving the fields
            ' filled for correction.
            Me.txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(TxtMoneda4.Text) = 0 Then
            Me.Mensaje("Ingrese el Precio de venta")
            Me.txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        MakeDataSet(0)

        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        ' When detail rows exist, the two header group boxes are locked; with none, the grid is
        ' unbound and left without styles.
        If detVentas.Rows.Count > 0 Then

            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()

        ' An Integer that is Nothing is also 0, so both tests catch an unset value and the cursor
        ' moves to the last row; with 3 rows the cell becomes (2, 0).
        If Me.ultimaLinea = Nothing Or Me.ultimaLinea = 0 Then
            Me.ultimaLinea = detVentas.Rows.Count
        End If
        Dim dC As New DataGridCell(Me.ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = dC

    End Sub
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        ' "linea" triggers a commit. The command is set to "agregarNuevoDetalle()" first, so after
        ' a successful commit the next block clears the fields; a failed commit has replaced it
        ' with "nolimpia".
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Six line controls draw a tab-shaped outline around control a, which is late-bound. For a at
    ''' (100, 50), 80 wide and 20 high, the left edge spans y 25 to 70, the bottom is at y 69, the
    ''' right edge at x 179, and the tab rises 25 pixels above the control's top.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)

        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub


    Private Sub Nuevo()
        Me.dtMaq.Clear()
        Me.dtMaq.Rows.Clear()
        limpiarP4()
        limpiarP5()
        _ban = 0
        limpiar()
        limpiarDetalle()
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        CargarVentasConfig()
        ' ModificaPrecio, loaded by CargarVentasConfig, decides whether the price box can be typed
        ' into; 0 locks it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The server date is only filled in when the date box is empty, so a date already entered
        ' is kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = sentFuncion.FunFechaServidor

        End If


        ' Esto es para el Iva
        IvaPredeterminado()

        TextBox3.Text = "FAC"
        ' The comprobante key is looked up from the visible code "FAC" and kept in Tag for the
        ' save and void calls.
        TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

        ' Both hidden command boxes are seeded, so the first focus on txtFocus clears and readies
        ' the detail fields.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox24.Text = "4"
        RadioButton1.Checked = True
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtFormaCobro.Rows.Clear()

        ' TextBox3 gets focus briefly, then TextBox2 keeps it; the order leaves the cursor on
        ' TextBox2.
        TextBox3.Focus()
        TextBox2.Focus()

    End Sub

    Private Sub MonedaPredeterminada()
        Try

            Dim ds As DataSet
            ds = New DataSet()
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are removed first because binding the same property twice is
            ' rejected when the method runs again.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' codmoneda is read from Tag right after binding, so it holds the first row of the
            ' returned default.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch
        Finally
            ' Any error in the Try is swallowed, and this check runs either way, so a failed
            ' lookup shows up only as an empty currency box.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub Modificar()
        Dim lngNroComprobante As Long
        ' CLng throws if TextBox1 is empty or not numeric, which stops the switch to modify mode
        ' before the button text changes.
        lngNroComprobante = CLng(TextBox1.Text)
        Me.cmdGrabar.Text = "&GrabarMod."
        ' The form's Tag picks which date field receives focus in modify mode.
        If Me.Tag = 2 Then
            Fecha2.Focus()
        Else
            Fecha1.Focus()
        End If
    End Sub

    Private Sub Modificar_Debitos(ByVal Habilita As Boolean)
        GroupBox11.Enabled = Habilita
        GroupBox4.Enabled = Habilita
        GroupBox14.Enabled = Habilita
        TextBox2.Enabled = Habilita
        TextBox27.Enabled = Habilita
        TextBox7.Enabled = Habilita
        TextBox4.Enabled = Habilita
        TextBox44.Enabled = Habilita
        TextBox45.Enabled = Habilita
        Fecha1.Enabled = Habilita
        TxtMoneda51.Enabled = Habilita
    End Sub

    Private Sub Anular()

        ' Only users at level 1 may void; all others get the permission message.
        If UsuNivel = 1 Then

            If TextBox1.Text.Length > 0 Then

                'Validamos si tiene facturas aplicadas (Es responsable!!)
                Dim CodVenta As Long
                CodVenta = CLng(Me.TextBox1.Text)
                ' Each Maximo lookup returns a value above 0 when a linked row exists; cobros,
                ' accounting entries, cash entries, the sales book and devoluciones each block the
                ' void, checked in this order.
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CodVenta & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If


                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If


                ' A stored ESTADO of 1 marks the sale as already voided.
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Me.TextBox1.Text, EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If


                ' Validamos Si la venta fue devuelta 
                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim Msg As frmMensaje
                Msg = New frmMensaje
                Msg.lblMensaje.Text = "Desea anular el Comprobante"

                ' Voiding goes ahead only when the confirmation dialog returns Yes.
                Msg.ShowDialog()

                If Msg.DialogResult = DialogResult.Yes Then

                    If (sentVentas.Anular(Val(Me.TextBox1.Text), Me.txtNumSucursal.Tag, Me.detVentas, Me.detCobranza, Me.TextBox3.Tag, EmpCodigo, TextBox4.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Me.TextBox5.Text, Me.TextBox2.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, UsuCodigo)) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        ' After a successful void, CargarDatos is set, the fields are cleared, and
                        ' the grid is restyled and rebound to the emptied detail table.
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                ' The dialog is disposed whether or not the user confirmed.
                Msg.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
        End If

    End Sub

End Class
End Namespace
