' Manages the detail grid of a sales quote form and the actions that start a new quote, modify one
' or cancel one. Lines are typed into edit boxes, checked by agregarDetalle, and then shown
' through a table style that MakeDataStyleConColor rebuilds on every refresh. The hidden txtFocus
' box acts as a state signal: callers set its Text before focus reaches it, and its GotFocus
' handler then adds a line, starts a new one or only returns to the code box. The caption of
' cmdGrabar is the shared mode flag: Nuevo sets "&Grabar", Modificar sets "&GrabarMod.", and the
' grid style reads it. Option Compare Text makes all these string comparisons ignore case.
Option Compare Text

Imports SentPresupuestoVenta
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridTextBoxColumn
Imports System.Windows.Forms.DataGridCell
Imports System.Windows.Forms
Imports System.Windows.Forms.SendKeys
Imports VB = Microsoft.VisualBasic

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

#Region "DECLARACIONES DE DATAGRID Y DATASET"
#End Region

#Region "detDetallePc"

#End Region

#Region "Grilla"
    ''' <summary>
    ''' Builds a new table style on each call and replaces any earlier one, so the grid shows
    ''' exactly these seven columns in this order. The MappingName must equal the name of the
    ''' DataTable bound as DataSource, or the grid ignores the style.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim myDataGridTableStyle As New DataGridTableStyle

        myDataGridTableStyle.MappingName = "detPresupuestoVentas"

        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        Dim myDataGridTextBoxColumn As New DataGridTextBoxColumn

        myDataGridTextBoxColumn.MappingName = "Lin"
        myDataGridTextBoxColumn.HeaderText = ""
        myDataGridTextBoxColumn.Width = 25
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn()
        myDataGridTextBoxColumn.MappingName = "Codigo"
        myDataGridTextBoxColumn.HeaderText = "Codigo"
        myDataGridTextBoxColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn()
        myDataGridTextBoxColumn.MappingName = "Descripcion"
        myDataGridTextBoxColumn.HeaderText = "Descripción"
        myDataGridTextBoxColumn.Width = 220
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn()
        myDataGridTextBoxColumn.MappingName = "Cantidad"
        myDataGridTextBoxColumn.HeaderText = "Cantidad"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTextBoxColumn = New DataGridTextBoxColumn()
        myDataGridTextBoxColumn.MappingName = "Precioventanetoiva"
        myDataGridTextBoxColumn.HeaderText = "Precio"
        myDataGridTextBoxColumn.Width = 70
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' In new or modify mode the Exenta column uses ColorGrilla; in any other mode it is a
        ' plain text column with the same mapping, header and width.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
            myDataGridTextBoxColumn = New ColorGrilla()
            myDataGridTextBoxColumn.MappingName = "Exenta"
            myDataGridTextBoxColumn.HeaderText = "Exenta"
            myDataGridTextBoxColumn.Width = 70
            myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)
        Else
            myDataGridTextBoxColumn = New DataGridTextBoxColumn()
            myDataGridTextBoxColumn.MappingName = "Exenta"
            myDataGridTextBoxColumn.HeaderText = "Exenta"
            myDataGridTextBoxColumn.Width = 70
            myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)
        End If

        myDataGridTextBoxColumn = New DataGridTextBoxColumn()
        myDataGridTextBoxColumn.MappingName = "GravadaBruta"
        myDataGridTextBoxColumn.HeaderText = "Gravada"
        myDataGridTextBoxColumn.Width = 90
        myDataGridTableStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines change only through the edit boxes and agregarDetalle.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#Region "CARGAR LINEA"
    ''' <summary>
    ''' Linea is 1-based, so it reads row Linea - 1; for example, Linea 3 loads row index 2. A Linea
    ''' outside 1..Rows.Count throws.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion")
        Dim Cantidad As Decimal = detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad")
        ' The decimal count is set before the text so that it applies when Text and TextoSQL run.
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.Text = Cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim PrecioVenta As Decimal = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventalista")
        ' The price box and the precioventalista field both get the list price, although the
        ' grid's Precio column shows Precioventanetoiva.
        precioventalista = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventalista")
        TxtMoneda4.Text = PrecioVenta
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)


        ' Exenta and Gravada are copied as stored, and MakeTotales then recomputes the totals from
        ' the loaded values.
        TxtMoneda5.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub
#End Region

#Region "AGREGAR DETALLE"
    ''' <summary>
    ''' Runs its checks in order: empty code, blank quantity or price set to 0, zero quantity, zero
    ''' price, then any exempt amount. Only when all of them pass does it call MakeDataSet and
    ''' rebind the grid.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank boxes become 0 so that the CDbl calls below get a number instead of an empty
        ' string.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CDbl(TxtMoneda3.Text) = 0 Then

            Mensaje("Ingrese la cantidad")
            ' The txtFocus handler's "nolimpia" branch only returns to the code box, so a later
            ' focus on txtFocus neither adds nor clears a line and the typed values stay.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Any positive exempt amount rejects the line, and focus goes back to the code box.
        If CDbl(TxtMoneda5.Text) > 0 Then
            Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
            TextBox9.Focus()
            Exit Sub
        End If

        MakeDataSet()
        MakeDataStyleConColor()
        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
        ' Once the table has rows, GroupBox2 and GroupBox7 are locked. With no rows, the style and
        ' binding are removed so that the grid shows nothing.
        If detPresupuestoVentas.Rows.Count > 0 Then

            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()
        ' Makes the last row current at column 0; for example, 4 rows select cell (3, 0).
        Dim Fila As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim Columna As Integer = 0
        Dim dataGridCell As New DataGridCell(Fila, Columna)
        dgDetalle.CurrentCell = dataGridCell
    End Sub
#End Region

    ''' <summary>
    ''' The three checks run one after another on the same Text. A "linea" value that passes
    ''' validation leaves "agregarNuevoDetalle()" in place, so the second check also runs and clears
    ''' the boxes for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' Set before the add so that success leaves this value. On failure agregarDetalle
            ' overwrites it with "nolimpia" and the handler stops.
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
#End Region

#Region "Mover Linea"
    Public Sub MoverLinea(Objeto As Object, Mostrar As Boolean)
        ' Brought to the front so that the frame draws over overlapping controls.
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

        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
        Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
        Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
    End Sub
#End Region


#Region "NUEVO"
    ''' <summary>
    ''' Resets the form for a new quote: branch from the user's session, quote settings, date, VAT,
    ''' currency and discount, then voucher type "PRE" and the saving mode.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        CargarPresupuestoConfig()

        ' When ModificaPrecio is 0, the user cannot type a price.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled with funFecha only when the box is empty.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        IvaPredeterminado()

        MonedaPredeterminadaDetalle()
        TxtMoneda17.Text = 0
        ' The discount box is editable only when CALCDESC is 1.
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        ' Preset so that the first focus on txtFocus starts a blank line instead of adding one.
        txtFocus.Text = "agregarNuevoDetalle()"

        ' Voucher type "PRE" must exist for the company. If it does not, Tag is set to 0, the code
        ' is cleared and the user must type one.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", Principal.EmpCodigo) Then

            TextBox3.Text = "PRE"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            predeterminado = TextBox3.Text

        Else
            Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox8.Text = "1"
        TextBox3.Focus()
        traer_comprobante()

    End Sub
#End Region


#Region "Modificar"
    Private Sub Modificar()

        ' Editing is refused when the quote has a nonzero CODVENTAS, that is, when it is linked to
        ' a sale. The same query runs again to put the sale number in the message. Val followed by
        ' CLng turns non-numeric text into 0.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(TextBox1.Text)) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(TextBox1.Text)) & " ") & " !!")
        Else

            Dim myfrmMensaje As frmMensaje = New frmMensaje
            myfrmMensaje.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            myfrmMensaje.ShowDialog()
            If myfrmMensaje.DialogResult = DialogResult.Yes Then
                CargarPresupuestoConfig()
                limpiarDetalle()
                If ModificaPrecio = 0 Then
                    TxtMoneda4.ReadOnly = True
                Else
                    TxtMoneda4.ReadOnly = False
                End If
                IvaPredeterminado()
                If Principal.CALCDESC = 1 Then
                    TxtMoneda17.ReadOnly = False
                Else
                    TxtMoneda17.ReadOnly = True
                End If
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
                ' Both branches leave TextBox2 editable.
                If TextBox2.Text = "9999" Then
                    TextBox2.ReadOnly = False
                Else
                    TextBox2.ReadOnly = False
                End If

                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."
                ' The discount box is reloaded from CONSULTADESC so that the stored discount shows
                ' while editing.
                TxtMoneda17.Text = CONSULTADESC
                TxtMoneda17.TextoSQL(CONSULTADESC)
                TxtMoneda17.Focus()
                validarVendedor()
            End If
            ' The confirmation dialog is disposed whether or not the user answered Yes.
            myfrmMensaje.Dispose()
        End If

    End Sub
#End Region

#Region "Anular"
    Private Sub Anular()
        Dim codpresupuesto As Long

        If TextBox1.Text.Length > 0 Then
            ' The implicit conversion from text to Long throws when TextBox1 does not hold a
            ' number.
            codpresupuesto = TextBox1.Text

            ' Cancelling is refused while any FACTURAAFECTADA row refers to the sale this quote
            ' is applied to, meaning payments are applied.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & codpresupuesto & " ") & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else

                Dim myfrmMensaje As frmMensaje = New frmMensaje
                myfrmMensaje.lblMensaje.Text = "Desea anular el Comprobante"
                myfrmMensaje.ShowDialog()
                If myfrmMensaje.DialogResult = DialogResult.Yes Then
                    ' On success it sets CargarDatos, clears the header and detail, and rebinds
                    ' the grid with a fresh style so that it shows the emptied table.
                    If sentPresupuestoVenta.anular(TextBox1.Text, Principal.SucCodigo, detPresupuestoVentas, detCobranza) Then

                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar() : limpiarDetalle()
                        MakeDataStyleConColor()
                        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")

                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                myfrmMensaje.Dispose()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
