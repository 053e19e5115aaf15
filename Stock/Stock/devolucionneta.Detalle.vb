' Manages the detail lines of a net return form: it lays out the grid's columns, checks and
' commits an entered line, loads a chosen line back into the edit boxes, and prepares new or
' modified documents. The hidden txtFocus box carries command strings ("linea",
' "agregarNuevoDetalle()", "nolimpia"), and its GotFocus handler runs them, so other handlers set
' its text and then focus it. agregarDetalle rebuilds the data sets and grid style on every call
' and locks the header groups once rows exist. Option Compare Text makes these string checks
' case-insensitive.
Option Compare Text

Imports BD.Datos

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid applies a style only when its MappingName matches the bound table's name, so
    ''' "detDevolucion" must match the table that agregarDetalle binds. Columns appear in the order
    ''' they are added.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim cs As New DataGridTableStyle

        cs.MappingName = "detDevolucion"
        cs.AlternatingBackColor = Color.LightGray
        cs.AllowSorting = False

        Dim col As New DataGridTextBoxColumn
        col.MappingName = "Lin"
        col.HeaderText = ""
        col.Width = 20
        cs.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.MappingName = "Codigo"
        col.HeaderText = "Codigo"
        col.Width = 90
        cs.GridColumnStyles.Add(col)


        col = New DataGridTextBoxColumn
        col.MappingName = "Descripcion"
        col.HeaderText = "Descripción"
        col.Width = 220
        cs.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.MappingName = "Cantidad"
        col.HeaderText = "Cantidad"
        col.Width = 70
        cs.GridColumnStyles.Add(col)


        col = New DataGridTextBoxColumn
        col.MappingName = "precioventanetoiva"
        col.HeaderText = "Precio"
        col.Width = 70
        cs.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.MappingName = "Exenta"
        col.HeaderText = "Exenta"
        col.Width = 60
        cs.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.MappingName = "Gravada"
        col.HeaderText = "Gravada"
        col.Width = 90
        cs.GridColumnStyles.Add(col)


        ' The Anticipo column is added only when this lookup for the sale in TextBox7.Tag, under
        ' the current company, returns a nonzero value, so the grid shows seven or eight columns.
        If sentFuncion.Validar_Tabla("codventa_asoc", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo, True) <> 0 Then
            col = New DataGridTextBoxColumn
            col.MappingName = "MONTOANTICIPO"
            col.HeaderText = "Anticipo"
            col.Width = 100
            cs.GridColumnStyles.Add(col)
        End If

        cs.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Clearing first keeps exactly one style, because agregarDetalle calls this method again
        ' for every committed line.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cs)
    End Sub
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so Linea = 3 reads Rows(2). EstadoDetalle = 2 records that an existing
    ''' line is loaded for editing.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detDevolucion.Rows(Linea - 1).Item("Codigo")


        TextBox10.Text = detDevolucion.Rows(Linea - 1).Item("Descripcion")

        Dim numero As Decimal
        numero = detDevolucion.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = numero
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim numero2 As Decimal
        ' The price box is filled from Precioventabruto, while the grid shows the
        ' precioventanetoiva column.
        numero2 = detDevolucion.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = numero2
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detDevolucion.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detDevolucion.Rows(Linea - 1).Item("Gravada")

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Only a non-empty code is checked here; quantity and price must be nonzero before the data
    ''' sets are rebuilt and rebound.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If


        ' Empty boxes become 0 so that the numeric comparisons below can convert the text.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0


        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" makes txtFocus_GotFocus stop early, so the typed values stay in place for
            ' correction.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If


        MakeDataSet_Anticipo()
        MakeDataStyle()

        dgDetalle.DataSource = myDataSet.tables("detDevolucion")

        MakeDataSetEntrega()


        ' Once any row exists, the header groups are locked. With no rows, the grid is unbound and
        ' its style is removed.
        If detDevolucion.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox4.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If


        LimpiarDetalle()
        Dim LineaActual As Integer
        ' This selects the last row: with three rows it is 2.
        LineaActual = detDevolucion.Rows.Count - 1

        Dim oCoor As New DataGridCell(LineaActual, 0)
        dgDetalle.CurrentCell = oCoor
    End Sub

    ''' <summary>
    ''' The click runs nothing itself. It queues the command and focuses txtFocus so that the
    ''' GotFocus handler executes it.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' For "linea", the text is switched to "agregarNuevoDetalle()" before the commit. If the
    ''' commit succeeds, the second If clears the entry boxes. If validation sets "nolimpia", the
    ''' handler exits and keeps the entry.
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
    ''' a is late-bound and must expose Location, Width and Height. For a control at (100,50) with
    ''' width 80, Linea1 sits at (98,25) and is 3×45, and Linea2 sits at (98,69) and spans 84
    ''' pixels. BringToFront keeps the lines above the other controls.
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

        Limpiar()
        LimpiarDetalle()
        TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox11.Tag = Principal.SucCodigo
        Label30.Text = Principal.SucDescripcion


        TextBox5.Text = funFecha()
        ' The default IVA is applied only when CALCIVA equals 1.
        If Principal.CALCIVA = 1 Then IvaPredeterminado()

        txtFocus.Text = "agregarNuevoDetalle()"

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()

        TxtTipoTransaccion.Text = "1"
        ' The handler is called directly with Nothing arguments so that transaction type 1 takes
        ' effect as if the user had validated it.
        TxtTipoTransaccion_Validated(Nothing, Nothing)

        NuevoP = True
    End Sub

    Private Sub Modificar()


        'controlar ultimo inventario
        'por cada producto

        Dim ConteoDetalle As Integer
        Dim LineaActual As Integer
        ConteoDetalle = detDevolucion.Rows.Count


        ' The loop stops at the first product whose last inventory date is later than the document
        ' date, and editing is not offered.
        For LineaActual = 1 To ConteoDetalle


            ' The variable is reset for each product so that an empty result means the product has
            ' no inventory date.
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(detDevolucion.Rows(LineaActual - 1).Item("codproducto"), TextBox11.Tag)

            If ultimoinventario <> "" Then


                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detDevolucion.Rows(LineaActual - 1).Item("codigo") + "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If

            End If

        Next
        'controlar ultimo inventario


        If sentFuncion.Maximo("CODCOBRANZA", "COBRANZAS WHERE FECHACOBRO = '" & CStr(TextBox5.Text).Replace("'", "''") & "' " & _
            "AND CODCOMPROBANTE = " & CLng(TextBox3.Tag).ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & _
            "AND NUMCOMPROBANTE = " & CLng(TextBox4.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " ") > 0 Then
            ' This branch runs when Maximo finds a COBRANZAS row with the same date, comprobante
            ' code and number, meaning the return was already used in a collection.
            Mensaje("Esta Devolución no se puede modificar porque ya fue aplicada.")
        Else
            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea modificar el Comprobante"
            f.ShowDialog()
            ' Editing is enabled only on Yes. The "&GrabarMod." caption marks the save as a
            ' modification rather than a new document.
            If f.DialogResult = DialogResult.Yes Then
                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            f.Dispose()
        End If

        cmdNuevo.Focus()

    End Sub
End Class
End Namespace
