' Manages the detail lines and the new, modify, void and save workflow of a sales quote form. The
' lines live in the detPresupuestoVentas table: CargarLinea copies one row into the editor boxes,
' and agregarDetalle checks the editor and rebinds the grid. Grabar checks the header and detail,
' then inserts or updates depending on the cmdGrabar caption, reloads the record, offers to print
' and ends by calling Nuevo. The routines share state through form fields: txtFocus.Text works as
' a string marker that decides what happens on focus, sino holds the last confirmation answer, and
' EstadoDetalle and CargarDatos are flags. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Linea is 1-based, so the row read is Linea - 1. After MakeTotales recomputes the totals,
    ''' EstadoDetalle = 2 records that an existing line is being edited, and Grabar's 20-line limit
    ''' only applies while EstadoDetalle is 0.
    ''' </summary>
    Private Sub CargarLinea()

        Me.TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Codigo")
        Me.TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion")
        Dim cant As Decimal = detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad")
        Me.TxtMoneda3.Text = cant
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Dim preciobruto As Decimal = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventabruto")
        Me.TxtMoneda4.Text = preciobruto
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        Me.TxtMoneda5.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Exenta")
        Me.TxtMoneda6.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Each failed check sets txtFocus.Text to "nolimpia" and returns. txtFocus_GotFocus tests for
    ''' that marker after calling this routine, so it stops there and the cursor stays on the field
    ''' that needs fixing.
    ''' </summary>
    Public Sub agregarDetalle()

        If Me.TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            Me.txtFocus.Text = "nolimpia"
            Me.TextBox9.Focus()
            Return
        End If

        ' Blank quantity and price become 0 so CDbl below does not fail; a 0 value is then
        ' rejected with the matching message.
        If Me.TxtMoneda3.Text = "" Then Me.TxtMoneda3.Text = 0
        If Me.TxtMoneda4.Text = "" Then Me.TxtMoneda4.Text = 0

        If CDbl(Me.TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
            Return
        End If

        If CDbl(Me.TxtMoneda4.Text) = 0 Then


            Mensaje("Ingrese el Precio de venta")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda4.Focus()
            Return
        End If

        ' Tax-exempt amounts are refused per line here and again for the whole quote in Grabar.
        If CDbl(Me.TxtMoneda5.Text) > 0 Then
            Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
            Me.txtFocus.Text = "nolimpia"
            Me.TextBox9.Focus()
            Return
        End If
        ' The dataset and grid style are rebuilt, then the grid is bound to the
        ' detPresupuestoVentas table again.
        MakeDataSet()

        MakeDataStyleConColor()
        Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")

        ' While the quote has at least one line, GroupBox2 and GroupBox7 stay disabled; a
        ' successful Grabar enables them again.
        If detPresupuestoVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()

        ' Moves the grid selection to column 0 of the last detail row.
        Dim last As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim cell3 As DataGridCell = New DataGridCell(last, 0)
        dgDetalle.CurrentCell = cell3

    End Sub


    ''' <summary>
    ''' Dispatches on the marker text. "linea" is first switched to "agregarNuevoDetalle()" and
    ''' agregarDetalle runs. If validation fails, the marker becomes "nolimpia" and the routine
    ''' exits. Otherwise, unless agregarDetalle changed the marker, the second If also fires in the
    ''' same pass and calls agregarNuevoDetalle.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If Me.txtFocus.Text = "linea" Then
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If

        If Me.txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If


        ' Only reached with "nolimpia" when the first block did not run; focus simply returns to
        ' the code box.
        If Me.txtFocus.Text = "nolimpia" Then
            Me.TextBox9.Focus()

        End If

    End Sub


    ''' <summary>
    ''' Draws six line controls as a bracket around ctl. ctl is late-bound Object, so it must expose
    ''' Location, Width and Height. Example with ctl at (100,50), width 80, height 20: Linea1 is a
    ''' vertical stroke at x 98 from y 25 to 70; Linea2 runs along y 69 from x 98 with width 84;
    ''' Linea3 is at x 179, y 48, height 22; Linea4 is at x 164, width 15; Linea5 is at x 162, y 25,
    ''' height 25; Linea6 is along y 25 from x 98 with width 64.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctl As Object, ByVal Mostrar As Boolean)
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

        Linea1.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctl.Location.X - 2, ctl.Location.Y + 19, ctl.Width + 4, 3)
        Linea3.SetBounds(ctl.Location.X + ctl.Width - 1, ctl.Location.Y - 2, 3, ctl.Height + 2)
        Linea4.SetBounds(ctl.Location.X + ctl.Width - 16, ctl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctl.Location.X + ctl.Width - 18, ctl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, ctl.Width - 16, 3)

    End Sub
    ''' <summary>
    ''' Resets the form for a new quote. It defaults the branch to the user's own, sets price and
    ''' discount editability from configuration, and fixes the voucher type to "PRE". The
    ''' "&amp;Grabar" caption it sets is the mode flag that Grabar reads to choose insert.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        Me.TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Me.TextBox17.Tag = Principal.SucCodigo
        Me.Label31.Text = Principal.SucDescripcion

        CargarPresupuestoConfig()
        ' ModificaPrecio, read after CargarPresupuestoConfig, locks the price box when it is 0.
        If ModificaPrecio = 0 Then
            Me.TxtMoneda4.ReadOnly = True
        Else
            Me.TxtMoneda4.ReadOnly = False
        End If

        ' The date is defaulted only when it is blank, so an existing date is kept.
        If Me.TextBox5.Text = "" Then
            Me.TextBox5.Text = funFecha()
        End If
        IvaPredeterminado()
        MonedaPredeterminadaDetalle()
        Me.TxtMoneda17.Text = 0

        ' The discount box is editable only when Principal.CALCDESC is 1.
        If Principal.CALCDESC = 1 Then
            Me.TxtMoneda17.ReadOnly = False
        Else
            Me.TxtMoneda17.ReadOnly = True
        End If
        ' Primes the focus marker so the next focus on txtFocus starts a new detail line.
        txtFocus.Text = "agregarNuevoDetalle()"

        'TipoComprobante
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", CStr(Principal.EmpCodigo)) = True Then

            Me.TextBox3.Text = "PRE"
            Me.TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, CStr(Principal.EmpCodigo))
            Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, Principal.EmpCodigo)

        Else
            Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " previsto para este movimiento!!")
            ' If the "PRE" type is not found, Tag 0 and the blank code leave the header without a
            ' voucher type.
            Me.TextBox3.Tag = 0
            Me.TextBox3.Text = ""
            Me.TextBox3.Focus()
        End If

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        Me.TextBox8.Text = "1"
        Me.TextBox3.Focus()

    End Sub
    ''' <summary>
    ''' Refuses when the quote already has a non-zero CODVENTAS, meaning it is tied to a sale. The
    ''' same query runs a second time to put the sale number into the message.
    ''' </summary>
    Private Sub Modificar()

        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(Me.TextBox1.Text)) & " ") <> 0 Then

            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Val(Me.TextBox1.Text)) & " ") & " !!")
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                CargarPresupuestoConfig()
                limpiarDetalle()
                If ModificaPrecio = 0 Then
                    Me.TxtMoneda4.ReadOnly = True
                Else
                    Me.TxtMoneda4.ReadOnly = False
                End If
                IvaPredeterminado()
                If Principal.CALCDESC = 1 Then
                    Me.TxtMoneda17.ReadOnly = False
                Else
                    Me.TxtMoneda17.ReadOnly = True
                End If
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False

                If Me.TextBox2.Text = "9999" Then

                    Me.TextBox2.ReadOnly = False
                Else
                    Me.TextBox2.ReadOnly = False
                End If
                DeshabilitarBotones()
                ' The "&GrabarMod." caption makes Grabar take the update path.
                Me.cmdGrabar.Text = "&GrabarMod."
            End If

            frm.Dispose()
        End If
    End Sub
    Private Sub Anular()

        If Me.TextBox1.Text.Length > 0 Then
            Dim Imp As Long = CLng(Me.TextBox1.Text)
            ' Any FACTURAAFECTADA row for the sale this quote is applied to means payments exist,
            ' and voiding is refused.
            Dim maximo As Long = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CStr(Imp) & " ") & " ")
            If maximo > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Desea anular el Comprobante"
                frm.ShowDialog()

                If frm.DialogResult = DialogResult.Yes Then
                    ' On success the form is cleared and the grid is rebound to the now-empty
                    ' detail table.
                    If sentPresupuestoVenta.anular(CLng(TextBox1.Text), Principal.SucCodigo, detPresupuestoVentas, detCobranza) Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyleConColor()
                        Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                frm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order, and any failure returns without saving: remission confirmation,
    ''' branch, client, currency, both exchange rates, detail present, editor empty, discount
    ''' confirmation, line limit, exempt values, then rejected and undeposited cheques.
    ''' </summary>
    Private Sub Grabar()
        Dim remision As Integer = 0

        If cb_remision.Checked = True Then
            confirmarPresupuestoRemision()
            ' sino comes from confirmarPresupuestoRemision; any answer other than "SI" cancels the
            ' save.
            If sino = "SI" Then
                remision = 1
            Else
                Exit Sub
            End If
        End If


        If Me.TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            Me.TextBox17.Focus()
            Return
        End If
        If TextBox2.Tag = 0 Or Me.TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            Me.TextBox2.Focus()
            Return
        End If

        If Me.TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            Me.TextBox6.Focus()
            Return
        End If


        ' A blank rate and a rate that evaluates to 0 get separate messages; Val also returns 0
        ' for non-numeric text.
        If Me.TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda1.Focus()
            Return
        ElseIf Val(Me.TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
            Return
        End If
        If Me.TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda2.Focus()
            Return
        ElseIf Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
            Return
        End If


        If detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        ' A code still in the editor means a line was typed but never added to the detail.
        If TextBox9.Text <> "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            TextBox9.Focus()
            Return
        End If
        ' Only discounts above 50 ask for confirmation: 50 passes silently, 50.5 prompts. A "NO"
        ' answer returns focus to the discount box.
        If CDbl(Me.TxtMoneda17.Text) > 50 Then
            confirmardescuento()
            If sino = "NO" Then
                Me.TxtMoneda17.Focus()
                Exit Sub
            End If
        End If


        ' With EstadoDetalle 2 (set by CargarLinea), even 21 lines pass this check.
        If detPresupuestoVentas.Rows.Count > 20 And EstadoDetalle = 0 Then

            MsgBox("Ha superado el lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Return
        End If

        ' Rejects an exempt total above 0 and also any single line whose PorIva is 0.
        If Me.TxtMoneda7.Text > 0 Then
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        Else
            For i As Integer = 0 To detPresupuestoVentas.Rows.Count - 1
                If detPresupuestoVentas.Rows(i).Item("PorIva") = 0 Then
                    MsgBox("No está permitido ingresar productos exentos de IVA" & vbCrLf & "No puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Presupuesto Ventas")
                    Exit Sub
                End If
            Next
        End If

        chequerechazado = CStr(sentFuncion.ChequeRechazado(Me.TextBox2.Text, CStr(Principal.EmpCodigo)))
        If chequerechazado <> 0 Then
            mensajecheque()
            ' An empty answer counts as refusal, and the client box is cleared.
            If sino = "NO" Or sino = "" Then
                Me.TextBox2.Text = ""
                Me.TextBox2.Focus()
                Exit Sub
            End If
        End If

        chequenodepositado = CStr(sentFuncion.ChequeNodepositado(Me.TextBox2.Text, CStr(Principal.EmpCodigo)))
        If chequenodepositado <> 0 Then
            mensajechequeND()
            If sino = "NO" Or sino = "" Then
                Me.TextBox2.Text = ""
                Me.TextBox2.Focus()
                Exit Sub
            End If
        End If


        ' insertar returns the new quote key, which goes into TextBox1; 0 means nothing was saved.
        If Me.cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentPresupuestoVenta.insertar(TextBox6.Tag, _
            Principal.UsuCodigo, Principal.EmpCodigo, CInt(TextBox17.Tag), _
            CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, CDate(TextBox5.Text), _
            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, _
            CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag), TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, _
            CInt(TextBox7.Tag), CInt(TextBox8.Text), TextBox11.Text, tipoPrecio, detPresupuestoVentas, detCobranza, TextBox13.Text, Principal.IpMaquina3, tipoventaneta, CStr(remision), 0, "No", TextBox3.Text)

            If TextBox1.Text = 0 Then
                Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                ' The stored number may differ from the one typed in TextBox4, so the user is told
                ' the number actually recorded.
                numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, Principal.EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                Else
                    Mensaje("Presupuesto grabado correctamente")
                End If
            End If

        End If

        ' After an insert the caption is still "&Grabar", so this update block does not also run.
        If Me.cmdGrabar.Text = "&GrabarMod." Then

            If sentPresupuestoVenta.Modificar(CLng(TextBox1.Text), CLng(TextBox2.Tag), _
            CInt(TextBox3.Tag), TextBox4.Text, CDate(TextBox5.Text), _
            TxtMoneda7.TxtMonedaBase, CStr(TxtMoneda8.Tag), CStr(TxtMoneda11.Tag), TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, _
            CInt(TextBox7.Tag), TextBox8.Text, CLng(TextBox11.Text), detPresupuestoVentas, TextBox13.Text) = False Then
                Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                Exit Sub
            Else
                Mensaje("Presupuesto Modificado correctamente")
            End If
        End If
        ' After a successful save the form is unlocked, the saved record is reloaded by its key
        ' and the detail is refreshed for review. The print prompt defaults to No, and Nuevo then
        ' clears the form.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        Me.TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        AsignarDataBindsBuscar(CLng(TextBox1.Text))

        CargarDatos = True

        CargarDetalle()

        If MessageBox.Show("Está correcto el presupuesto cargado?", "VERIFIQUE DETALLE", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ImprimirPresupuesto()
        Else
            MessageBox.Show("No se ha impreso el detalle.")
        End If
        Nuevo()
    End Sub

    ''' <summary>
    ''' sino is cleared first, so closing the dialog without typing leaves it empty, which Grabar
    ''' treats as not "SI". The answer is trimmed and upper-cased, so " si " becomes "SI".
    ''' </summary>
    Private Sub confirmarPresupuestoRemision()

        sino = ""

        Dim frm As New frmMensajeSiNo
        frm.TextBox19.Focus()
        frm.Text = "Confirmación "
        frm.Label35.Text = "DESEA REGISTRAR ESTE PRESUPUESTO PARA REMISION"
        frm.Label1.Text = "DESEA CONTINUAR? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()

    End Sub


End Class
End Namespace
