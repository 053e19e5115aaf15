' Drives the detail grid and the new, modify and void actions of a dollar quotation form, with
' case-insensitive string comparisons (Option Compare Text). Nuevo and Modificar prepare the form
' and set the cmdGrabar caption. MakeDataStyleConColor reads that caption to pick the Exenta
' column type. agregarDetalle validates the edit boxes, then rebuilds and rebinds the
' detPresupuestoVentas grid and clears the boxes. The hidden txtFocus box holds a text command
' that its GotFocus handler reads to decide whether to add a line, clear the editor or only
' refocus the code box.
Option Compare Text
Imports System.Data
Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Anular uses it here, calling anular to void the quotation shown in TextBox1.
    ''' </summary>
    Private sentPresupuestoVenta As SentPresupuestoVenta.PresupuestoVenta
    ''' <summary>
    ''' Passed to anular together with the detail table.
    ''' </summary>
    Private detCobranza As DataTable
    ''' <summary>
    ''' Set to True after a successful void.
    ''' </summary>
    Private CargarDatos As Boolean
    ''' <summary>
    ''' Read after CargarPresupuestoConfig: 0 makes the price box TxtMoneda4 read-only, and any
    ''' other value makes it editable.
    ''' </summary>
    Private ModificaPrecio As Integer
    ''' <summary>
    ''' Holds the voucher type code ("PRE") that Nuevo validated.
    ''' </summary>
    Private predeterminado As String

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Builds one table style mapped to the detPresupuestoVentas table and installs it as the
    ''' grid's only style. The existing styles are cleared first because a DataGrid rejects two
    ''' styles with the same MappingName.
    ''' </summary>
    Private Sub MakeDataStyleConColor()

        Dim cs2 As New DataGridTableStyle

        With cs2
            .MappingName = "detPresupuestoVentas"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False
        End With

        Dim ts3 As New DataGridTextBoxColumn
        With ts3
            .MappingName = "Lin"
            .HeaderText = ""
            .Width = 25
        End With
        cs2.GridColumnStyles.Add(ts3)

        Dim ts4 As New DataGridTextBoxColumn
        With ts4
            .MappingName = "Codigo"
            .HeaderText = "Codigo"
            .Width = 90
        End With
        cs2.GridColumnStyles.Add(ts4)

        Dim ts5 As New DataGridTextBoxColumn
        With ts5
            .MappingName = "Descripcion"
            .HeaderText = "Descripción"
            .Width = 220
        End With
        cs2.GridColumnStyles.Add(ts5)

        Dim ts7 As New DataGridTextBoxColumn
        With ts7
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 70
        End With
        cs2.GridColumnStyles.Add(ts7)

        Dim ts8 As New DataGridTextBoxColumn
        With ts8
            .MappingName = "Precioventanetoiva"
            .HeaderText = "Precio"
            .Width = 70
        End With
        cs2.GridColumnStyles.Add(ts8)

        ' The Exenta column uses the ColorGrilla column only while cmdGrabar reads "&Grabar" (set
        ' by Nuevo) or "&GrabarMod." (set by Modificar). In any other state it is a plain text
        ' column, so this method must run after the caption is set.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
            Dim ts10 As New ColorGrilla
            With ts10
                .MappingName = "Exenta"
                .HeaderText = "Exenta"
                .Width = 70
            End With
            cs2.GridColumnStyles.Add(ts10)
        Else
            Dim ts10 As New DataGridTextBoxColumn
            With ts10
                .MappingName = "Exenta"
                .HeaderText = "Exenta"
                .Width = 70
            End With
            cs2.GridColumnStyles.Add(ts10)
        End If
        Dim ts8p As New DataGridTextBoxColumn
        With ts8p
            .MappingName = "GravadaBruta"
            .HeaderText = "Gravada"
            .Width = 90
        End With
        cs2.GridColumnStyles.Add(ts8p)

        cs2.SelectionBackColor = Color.PaleGreen

        ' The grid is display-only; lines are edited through the text boxes and CargarLinea.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cs2)

    End Sub

    ''' <summary>
    ''' Clears the line editor and puts the cursor in the product code box for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so Linea = 3 loads row index 2. Quantity, list price and gross taxed
    ''' amount go through TextoSQL, but Exenta is copied as plain text. Totals are then recalculated
    ''' and EstadoDetalle is set to 2.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion")

        Dim mCantidad As Decimal
        mCantidad = detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = CStr(mCantidad)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim mPrecioVenta As Decimal
        mPrecioVenta = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventalista")
        TxtMoneda4.Text = CStr(mPrecioVenta)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = CStr(detPresupuestoVentas.Rows(Linea - 1).Item("Exenta"))


        TxtMoneda6.Text = CStr(detPresupuestoVentas.Rows(Linea - 1).Item("GravadaBRUTA"))
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

        MakeTotales()
        EstadoDetalle = 2
    End Sub


    ''' <summary>
    ''' The checks run in order: code, quantity, price, then exempt amount. A blank quantity or
    ''' price is first set to "0" so that the zero check rejects it. Each failure writes "nolimpia"
    ''' into txtFocus so that txtFocus_GotFocus does not clear the editor.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = CStr(0)
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = CStr(0)
        End If

        If CDbl(TxtMoneda3.Text) = 0.0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(TxtMoneda4.Text) = 0.0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Any positive exempt amount is refused, so only taxed lines are accepted.
        If CDbl(TxtMoneda5.Text) > 0 Then
            Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
            Exit Sub
        End If

        MakeDataSet()
        MakeDataStyleConColor()
        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
        ' Once the detail has at least one row, GroupBox2 and GroupBox7 are locked. With no rows,
        ' the style and data source are removed, which leaves the grid empty.
        If detPresupuestoVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()

        ' Moves the grid cursor to the last row. With 3 rows the current cell becomes (2, 0).
        Dim row As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim newCell As New DataGridCell(row, 0)
        dgDetalle.CurrentCell = newCell

    End Sub

    ''' <summary>
    ''' The branches are checked in sequence, not as alternatives. For "linea", the text becomes
    ''' "agregarNuevoDetalle()" before agregarDetalle runs. If the line is accepted, the text is
    ''' still "agregarNuevoDetalle()", so the second branch also runs and clears the editor. If the
    ''' line is rejected, the text is "nolimpia" and the handler returns early.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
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

        ' Reached when the text was already "nolimpia" on entry; it only sends the cursor back to
        ' the code box.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws six line controls as an outline around ctrl, and Mostrar shows or hides them. ctrl is
    ''' an Object, so Location, Width and Height are late-bound. For a control at (100, 50) that is
    ''' 80 wide and 20 high, Linea2 is the bottom edge at (98, 69), 84 wide. Linea6 is the top edge
    ''' at (98, 25), 64 wide. Linea4 and Linea5 form a notch near the right end.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctrl As Object, ByVal Mostrar As Boolean)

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

        Linea1.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y + 19, ctrl.Width + 4, 3)
        Linea3.SetBounds(ctrl.Location.X + ctrl.Width - 1, ctrl.Location.Y - 2, 3, ctrl.Height + 2)
        Linea4.SetBounds(ctrl.Location.X + ctrl.Width - 16, ctrl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctrl.Location.X + ctrl.Width - 18, ctrl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, ctrl.Width - 16, 3)

    End Sub

    ''' <summary>
    ''' Prepares an empty quotation for the current branch. It applies the configured price and
    ''' discount edit rights, fills the date only if it is blank, and loads the default VAT and
    ''' dollar currency. Setting txtFocus to "agregarNuevoDetalle()" makes the next focus on
    ''' txtFocus clear the line editor.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = CStr(Principal.SucDescripcion)
        CargarPresupuestoConfig()
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If TextBox5.Text = "" Then
            TextBox5.Text = CStr(funFecha())
        End If
        IvaPredeterminado()
        MonedaPredeterminadaDolares()
        TxtMoneda17.Text = CStr(0)
        ' The discount box TxtMoneda17 starts at 0 and is editable only when Principal.CALCDESC
        ' equals 1.
        If CDbl(Principal.CALCDESC) = 1.0 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        txtFocus.Text = "agregarNuevoDetalle()"

        ' The "PRE" voucher type must exist for the company. If it does, its code is stored in
        ' TextBox3.Tag and its description in Label20. If it does not, the Tag is set to 0 and the
        ' cursor is left in TextBox3.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", Principal.EmpCodigo) = True Then
            TextBox3.Text = "PRE"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            predeterminado = TextBox3.Text
        Else
            Mensaje("No existe el tipo de comprobante " & "PRE" & " previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If

        DeshabilitarBotones()
        ' This caption is what MakeDataStyleConColor later checks.
        cmdGrabar.Text = "&Grabar"
        TextBox8.Text = "1"
        TextBox3.Focus()
        TextBox2.ReadOnly = False
        traer_comprobante()
    End Sub

    Private Sub Modificar()
        ' A nonzero CODVENTAS means the quotation is already linked to a sale, so it cannot be
        ' changed. Val turns an empty quotation number into 0. The same query runs again to put
        ' the sale number into the message.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(TextBox1.Text)) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & CStr(sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(TextBox1.Text)) & " ")) & " !!")
        Else
            Dim frmMsj As New frmMensaje
            Dim resp As DialogResult

            frmMsj.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            frmMsj.ShowDialog()
            resp = frmMsj.DialogResult


            ' After Yes, the edit settings are reapplied as in Nuevo, but the header is kept.
            ' GroupBox2 and GroupBox7 are locked, and TextBox2 stays editable only when it holds
            ' "9999".
            If resp = DialogResult.Yes Then
                CargarPresupuestoConfig()
                limpiarDetalle()
                If ModificaPrecio = 0 Then
                    TxtMoneda4.ReadOnly = True
                Else
                    TxtMoneda4.ReadOnly = False
                End If
                IvaPredeterminado()
                If CDbl(Principal.CALCDESC) = 1.0 Then
                    TxtMoneda17.ReadOnly = False
                Else
                    TxtMoneda17.ReadOnly = True
                End If
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False

                TextBox2.ReadOnly = True
                If TextBox2.Text = "9999" Then
                    TextBox2.ReadOnly = False
                Else
                    TextBox2.ReadOnly = True
                End If

                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."

                validarVendedores()
            End If
            ' The dialog is disposed whether the answer was Yes or not.
            frmMsj.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when TextBox1 is empty. Unlike Modificar, it converts the number with CLng
    ''' directly instead of Val.
    ''' </summary>
    Private Sub Anular()
        If TextBox1.Text.Length > 0 Then
            Dim mCodVenta As Long

            mCodVenta = CLng(sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(TextBox1.Text) & " "))
            ' Any FACTURAAFECTADA row whose CODVENTA matches the sale linked to this quotation blocks voiding.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & mCodVenta & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else
                Dim frmMsj As New frmMensaje
                Dim resp As DialogResult

                frmMsj.lblMensaje.Text = "Desea anular el Comprobante"
                frmMsj.ShowDialog()
                resp = frmMsj.DialogResult
                If (resp = DialogResult.Yes) Then
                    ' On success, the form and line editor are cleared, and the grid style is
                    ' rebuilt and rebound to the same table. On failure, the form is left as it
                    ' is.
                    If sentPresupuestoVenta.anular(CLng(TextBox1.Text), Principal.SucCodigo, detPresupuestoVentas, detCobranza) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyleConColor()
                        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                frmMsj.Dispose()
            End If
        End If
    End Sub

End Class
End Namespace
