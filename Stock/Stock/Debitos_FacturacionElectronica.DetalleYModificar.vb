' Drives the detail and maintenance side of a debit-note entry form. It styles the grid for the
' "detVentas" table, copies a chosen row into the edit boxes, validates and adds lines, resets the
' form for a new document, and handles the modify and void actions. The hidden txtFocus box works
' as a dispatcher: its Text holds a command word ("linea", "agregarNuevoDetalle()" or "nolimpia")
' that is read when the box gets focus. Setting that text before focus moves decides whether a
' line is added, the editor is cleared, or focus just goes back to the code box. Each add rebuilds
' the dataset, reapplies the style and rebinds the grid in that order.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    'Tablas utilizadas para el manejo de formas de cobro

    Private Sub MakeDataStyle()
        ' The grid only applies a style whose MappingName matches the bound DataTable's name, so
        ' this must stay "detVentas".
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detVentas"
        ts1.AlternatingBackColor = System.Drawing.Color.LightGray
        ts1.AllowSorting = False

        Dim cs3 As New DataGridTextBoxColumn
        cs3.MappingName = "Lin"
        cs3.HeaderText = ""
        cs3.Width = 25
        ts1.GridColumnStyles.Add(cs3)

        Dim cs8 As New DataGridTextBoxColumn
        cs8.MappingName = "Codigo"
        cs8.HeaderText = "Codigo"
        cs8.Width = 100
        ts1.GridColumnStyles.Add(cs8)

        ' The fixed columns add up to 595 pixels (25+100+70+70+70+80+90+90), and 770 leaves about
        ' 175 more for margins. On a maximized form 1366 pixels wide, the description column gets
        ' 596.
        If Me.WindowState = FormWindowState.Maximized Then
            Dim cs2 As New DataGridTextBoxColumn
            cs2.MappingName = "Descripcion"
            cs2.HeaderText = "Descripción"
            cs2.Width = Me.Width - 770
            ts1.GridColumnStyles.Add(cs2)
        Else
            Dim cs2 As New DataGridTextBoxColumn
            cs2.MappingName = "Descripcion"
            cs2.HeaderText = "Descripción"
            cs2.Width = 200
            ts1.GridColumnStyles.Add(cs2)
        End If

        Dim cs1 As New DataGridTextBoxColumn
        cs1.MappingName = "Cantidad"
        cs1.HeaderText = "Cantidad"
        cs1.Width = 70
        ts1.GridColumnStyles.Add(cs1)


        Dim cs7 As New DataGridTextBoxColumn
        cs7.MappingName = "DescuentoLinea"
        cs7.HeaderText = "Desc.(%)"
        cs7.Width = 70
        ts1.GridColumnStyles.Add(cs7)

        Dim cs6 As New DataGridTextBoxColumn
        cs6.MappingName = "Porcencomi"
        cs6.HeaderText = "Comis.(%)"
        cs6.Width = 70
        ts1.GridColumnStyles.Add(cs6)

        Dim cs4 As New DataGridTextBoxColumn
        cs4.MappingName = "Precioventabruto"
        cs4.HeaderText = "Precio"
        cs4.Width = 80
        ts1.GridColumnStyles.Add(cs4)

        Dim cs5 As New DataGridTextBoxColumn
        cs5.MappingName = "Exenta"
        cs5.HeaderText = "Exenta"
        cs5.Width = 90
        ts1.GridColumnStyles.Add(cs5)

        Dim cs6b As New DataGridTextBoxColumn
        cs6b.MappingName = "Gravada"
        cs6b.HeaderText = "Gravada"
        cs6b.Width = 90
        ts1.GridColumnStyles.Add(cs6b)

        ts1.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' This method runs again after every add and after a void. The collection does not accept
        ' two styles with the same MappingName, so the old style is removed before the new one is
        ' added.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)


    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea counts from 1 and is turned into a row index by subtracting one. Each amount goes
    ''' through TextoSQL after its Text is set, and totals are recomputed once every editor is
    ''' filled.
    ''' </summary>
    Private Sub CargarLinea()


        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1).Item("Descripcion")
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim descuentolinea As Decimal = detVentas.Rows(Linea - 1).Item("DescuentoLinea")
        Me.TxtMoneda29.Text = descuentolinea
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        ' The product's state code comes from PRODUCTOS, using the product key kept in
        ' TextBox9.Tag rather than the visible code.
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)


        TxtMoneda29.ReadOnly = False


        Dim costosinIva As Decimal = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        Me.TxtMoneda4.Text = costosinIva
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1).Item("Gravada")
        MakeTotales()

        ' Once the editors hold an existing row, EstadoDetalle is left at 2.
        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        ' An empty quantity or price becomes 0 so the numeric comparisons below do not fail
        ' converting an empty string.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        ' Quantity is checked before price, so only the first missing value is reported and
        ' focused.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' With this value, focus arriving on txtFocus only returns to the code box; it neither
            ' adds nor clears the line while the user corrects it.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        MakeDataSet(0)
        MakeDataStyle()

        dgDetalle.DataSource = myDataSet.tables("detVentas")
        ' With at least one line, GroupBox2 and GroupBox7 are locked. With none, the style and
        ' data source are removed so the grid shows nothing.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' An ultimaLinea of 0 means the last row is selected. For example, with 3 rows it becomes
        ' 3 and the current cell is row 2, column 0.
        If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count
        Dim cell As New DataGridCell(ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = cell
    End Sub
    ''' <summary>
    ''' For "linea", the text is switched to "agregarNuevoDetalle()" before adding. A failed
    ''' validation overwrites it with "nolimpia" and the handler stops, leaving focus on the field
    ''' the validation chose. After a successful add, the second check below also fires in this same
    ''' call and clears the editor again.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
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
    ''' Draws a frame from six line controls around control a. Because a is an Object, Location and
    ''' Width are resolved late. For a at (100,50) and 80 wide, the left bar starts at (98,25), the
    ''' top bar runs from 98 to 162, and a 15-pixel step at y 48 reaches the right bar at x 179,
    ''' leaving a notch at the upper right.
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
    ''' <summary>
    ''' Clears the tables and editors, reloads the sales settings, and then applies the defaults.
    ''' The price box is read-only when ModificaPrecio is 0. The date falls back to the server date
    ''' only when empty. The type code "FACE" is resolved by calling its Validated handler directly,
    ''' and both focus boxes are seeded so their first focus clears the editor. Focus ends on
    ''' txtCliente.
    ''' </summary>
    Private Sub Nuevo()
        dtMaq.Clear()
        dtMaq.Rows.Clear()
        limpiarP4()
        limpiarP5()
        _ban = 0
        limpiar()
        limpiarDetalle()
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        CargarVentasConfig()
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If TextBox5.Text = "" Then
            TextBox5.Text = sentFuncion.FunFechaServidor
        End If
        IvaPredeterminado()
        txtTipoComprobante.Text = "FACE"
        txtTipoComprobante_Validated(Nothing, Nothing)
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
        txtTipoComprobante.Focus()
        txtCliente.Focus()
        formateargrid()

    End Sub
    ''' <summary>
    ''' Binds the default currency's first "Table" row to the label and to TextBox6's Text and Tag,
    ''' then reads codmoneda from that Tag. The Finally check runs even after an exception and warns
    ''' when no currency text was bound.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dts As New DataSet
            dts = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", dts, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dts, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dts, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            MonedaCotizacion()

        Catch ex As Exception
            Mensaje(ex.Message)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' On Yes, most header fields are locked and the save button's caption changes to
    ''' "&amp;GrabarMod.", which marks the form as being in modify mode.
    ''' </summary>
    Private Sub Modificar()
        Dim SaldoAnteriorGs As Long = TextBox1.Text
        Dim Menbtn As New frmMensaje
        Menbtn.lblMensaje.Text = "Desea modificar el Comprobante(Sólo Timbrado y Número de Comprobante)"
        Menbtn.ShowDialog()
        If Menbtn.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            Modificar_Debitos(False)
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        Menbtn.Dispose()
    End Sub

    ''' <summary>
    ''' TextBox4 and txtTimbrado are re-enabled after the loop of assignments whatever Habilita is.
    ''' This order keeps the receipt number and timbrado editable, matching the prompt shown by
    ''' Modificar.
    ''' </summary>
    Private Sub Modificar_Debitos(ByVal Habilita As Boolean)
        GroupBox11.Enabled = Habilita
        GroupBox4.Enabled = Habilita
        GroupBox14.Enabled = Habilita
        txtCliente.Enabled = Habilita
        TextBox27.Enabled = Habilita
        TextBox7.Enabled = Habilita
        TextBox4.Enabled = Habilita
        txtSucursalCob.Enabled = Habilita
        txtTimbrado.Enabled = Habilita
        Fecha1.Enabled = Habilita
        TxtMoneda51.Enabled = Habilita
        TextBox4.Enabled = True
        txtTimbrado.Enabled = True
    End Sub
    ''' <summary>
    ''' Only users at level 1 reach the checks. Each Maximo query returns a CODVENTA above 0 when a
    ''' related row exists in collections, accounting entries, cash, the sales book or returns, and
    ''' any hit stops the void before confirmation. An ESTADO of 1 means the sale is already voided.
    ''' </summary>
    Private Sub Anular()
        If Principal.UsuNivel = 1 Then 'esto le lanza para adminsitradores - Antes 2
            If TextBox1.Text.Length > 0 Then
                Dim SaldoAnteriorGs As Long = TextBox1.Text
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & SaldoAnteriorGs & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                    Exit Sub
                End If
                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                    Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede anular porque tiene aplicada una devolución")
                    Exit Sub
                End If

                Dim Menbtn As New frmMensaje
                Menbtn.lblMensaje.Text = "Desea anular el Comprobante"
                Menbtn.ShowDialog()
                If Menbtn.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                    ' The detail and collection tables go along with the base-currency amounts. On
                    ' success, CargarDatos is set to True and the grid is cleared and rebound with
                    ' a fresh style.
                    If sentVentas.Anular(Val(TextBox1.Text), txtNumSucursal.Tag,
                                       detVentas, detCobranza, txtTipoComprobante.Tag,
                                       Principal.EmpCodigo, TextBox4.Text, TextBox6.Tag,
                                       TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                       TextBox5.Text, txtCliente.Tag, Label19.Text, TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) Then

                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If

                End If
                Menbtn.Dispose()

            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error de Permiso")
        End If


    End Sub


End Class
End Namespace
