' Runs the edit workflow of a sales quote form: start a new quote, modify, void, delete, save,
' cancel, and move through saved quotes. The caption of cmdGrabar acts as the mode flag. Nuevo
' sets it to "&Grabar" and Modificar sets it to "&GrabarMod.", and Grabar reads it to choose
' between insertar and Modificar. Confirmation dialogs return their answer through the shared
' field sino. Actions that change stored data set CargarDatos so that VerificarDatos reloads
' dsRecorrer before the next navigation. Option Compare Text makes every string comparison here
' case-insensitive, including the caption checks and the sino answers.
Option Compare Text

Imports Funcion.Varios.Metros
Imports FnFE

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

#Region "Mover Linea"

    ''' <summary>
    ''' Draws the six line controls as an outline around control a, which is late-bound, with a
    ''' tab-like bump above it. For a at (100,50), 80 wide and 20 high: Linea1 spans x 98, y 25 to
    ''' 70; Linea2 runs along y 69 from x 98, 84 wide; Linea3 is at x 179; Linea5 is at x 162;
    ''' Linea6 runs along y 25, 64 wide. Mostrar shows or hides all six together.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Brought to front so the lines draw over the control they surround.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar : Linea2.Visible = Mostrar : Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar : Linea5.Visible = Mostrar : Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

#End Region

#Region "Nuevo Presupuesto"

    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        '-------Descripcion Sucursal
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        ' The Tag keeps the branch code that Grabar passes to insertar, while Text holds the
        ' looked-up number.
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        CargarPresupuestoConfig()

        ' Checked after CargarPresupuestoConfig has run, so the unit price field is editable only
        ' when ModificaPrecio is nonzero.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled only when empty, so a date already typed survives a new quote.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        IvaPredeterminado()
        MonedaPredeterminadaDolares()
        ' The discount starts at 0, and Grabar asks for confirmation above 50.
        TxtMoneda17.Text = 0
        If Principal.CALCDESC = 1 Then TxtMoneda17.ReadOnly = False Else TxtMoneda17.ReadOnly = True
        txtFocus.Text = "agregarNuevoDetalle()"
        ' The PRE voucher type must exist for the company. Its code goes into the Tag that Grabar
        ' converts with CInt. When it is missing, the Tag is set to 0 and the user must pick a
        ' type.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", Principal.EmpCodigo) Then
            TextBox3.Text = "PRE"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
        Else
            Mensaje("No existe el tipo de comprobante PRE previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If
        DeshabilitarBotones()
        ' This caption selects the insertar branch in Grabar.
        cmdGrabar.Text = "&Grabar"
        ' Passed as CInt(TextBox8.Text) to insertar, so it must stay numeric.
        TextBox8.Text = "1"
        TextBox3.Focus()
        TextBox2.ReadOnly = False
    End Sub
#End Region

#Region "Modificar Presupuesto"

    Private Sub Modificar()
        ' A nonzero CODVENTAS for this quote means it is already linked to a sale, so editing is
        ' refused. Val returns 0 for empty text.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") & " !!")
            Exit Sub
        End If
        Dim MensajeEliminar As New frmMensaje
        MensajeEliminar.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
        MensajeEliminar.ShowDialog()
        ' vbYes equals DialogResult.Yes (6), so the comparison works across the two types.
        If MensajeEliminar.DialogResult = vbYes Then
            CargarPresupuestoConfig()
            limpiarDetalle()
            If ModificaPrecio = 0 Then
                TxtMoneda4.ReadOnly = True
            Else
                TxtMoneda4.ReadOnly = False
            End If
            IvaPredeterminado()

            If Principal.CALCDESC = 1 Then TxtMoneda17.ReadOnly = False Else TxtMoneda17.ReadOnly = True
            ' The header groups stay disabled while editing and are re-enabled only by Grabar or
            ' Cancelar.
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox2.ReadOnly = True
            ' The client code stays editable only when the client is 9999.
            If TextBox2.Text = "9999" Then
                TextBox2.ReadOnly = False
            Else
                TextBox2.ReadOnly = True
            End If
            DeshabilitarBotones()
            ' Switches Grabar to the Modificar branch.
            cmdGrabar.Text = "&GrabarMod."
        End If
        ' Disposed whatever the answer, since ShowDialog does not dispose the form.
        MensajeEliminar.Dispose()
    End Sub

#End Region

#Region "Anular Presupuesto"

    Private Sub Anular()
        ' Guards the CLng calls below, which throw on empty text.
        If Not TextBox1.Text.Length > 0 Then Exit Sub
        Dim CodVenta As Long = sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(TextBox1.Text) & " ")
        ' The quote's sale is looked up in FACTURAAFECTADA, and voiding is allowed only when no
        ' row there has a code above 0.
        If Not sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CodVenta & " ") > 0 Then
            Dim MensajeAnular As New frmMensaje
            MensajeAnular.lblMensaje.Text = "Desea anular el Comprobante"
            MensajeAnular.ShowDialog()
            If MensajeAnular.DialogResult = vbYes Then
                If sentPresupuestoVenta.anular(CLng(Me.TextBox1.Text), Principal.SucCodigo, Me.detPresupuestoVentas, Me.detCobranza) Then
                    Mensaje("Comprobante anulado correctamente")
                    ' Forces VerificarDatos to reload the navigation set, which still holds the
                    ' voided quote.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()

                    ' The grid style is rebuilt and the grid rebound after the detail is cleared.
                    Call MakeDataStyleConColor()
                    Me.dgDetalle.DataSource = Me.myDataSet.tables("detPresupuestoVentas")
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            MensajeAnular.Dispose()
        Else
            Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Exit Sub
        End If
    End Sub

#End Region

#Region "Grabar Nuevo Presupuesto"

    ''' <summary>
    ''' Each check below returns before any database call. Saving happens only once every check
    ''' passes and neither cheque warning is declined.
    ''' </summary>
    Private Sub Grabar()

        Dim confirmarpresupuesto As Integer = 0
        ' A quote for remission needs an explicit SI. Any other answer, including a closed dialog,
        ' aborts the save.
        If cb_remision.Checked = True Then
            Call confirmarPresupuestoRemision()
            If sino = "SI" Then
                confirmarpresupuesto = 1
            Else
                Exit Sub
            End If
        End If
        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            Me.TextBox17.Focus()
            Exit Sub
        End If
        ' Or does not short-circuit, so both the Tag and the Text are evaluated.
        If TextBox2.Tag = 0 Or TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            Me.TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val turns non-numeric text into 0, so garbage is rejected the same way as a zero rate.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If

        If Me.detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & Me.TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' Text left in TextBox9 means a detail line is still being entered and not yet added to
        ' detPresupuestoVentas.
        If Not TextBox9.Text = "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub
        End If

        ' The text is converted to a number for the comparison, so 60 asks for confirmation and 50
        ' does not.
        If Me.TxtMoneda17.Text <> "" AndAlso Me.TxtMoneda17.Text > 50 Then
            confirmardescuento()
            If sino = "NO" Or sino = "" Then TxtMoneda17.Focus() : Exit Sub
        End If
        ' The 20-line limit applies only while EstadoDetalle is 0, the value the navigation
        ' methods reset it to.
        If Me.detPresupuestoVentas.Rows.Count > 20 And EstadoDetalle = 0 Then
            MsgBox("Ha superado el lìmite de lineas: " & vbNewLine &
                   "** 20 líneas de detalle " & vbNewLine &
                   "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If
        ' Any exempt amount above zero blocks the save.
        If TxtMoneda7.Text > 0 Then
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbNewLine &
                  "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        Else

            ' The checks look up the client code text. Declining clears the client, so the next
            ' save fails the client check.
            chequerechazado = sentFuncion.ChequeRechazado(Me.TextBox2.Text, Principal.EmpCodigo)
            If chequerechazado <> 0 Then
                Call mensajecheque()
                If sino = "NO" Or sino = "" Then TextBox2.Text = "" : TextBox2.Focus() : Exit Sub
            End If
            chequenodepositado = sentFuncion.ChequeNodepositado(Me.TextBox2.Text, Principal.EmpCodigo)
            If chequenodepositado <> 0 Then
                Call mensajechequeND()
                If sino = "NO" Or sino = "" Then TextBox2.Text = "" : TextBox2.Focus() : Exit Sub
            End If

            ' insertar returns the new quote code, which is written to TextBox1. A result of 0
            ' means nothing was stored.
            If Me.cmdGrabar.Text = "&Grabar" Then
                Me.TextBox1.Text = sentPresupuestoVenta.insertar(CLng(Me.TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Me.TextBox17.Tag, CLng(Me.TextBox2.Tag), CInt(Me.TextBox3.Tag),
                                                Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase,
                                                CInt(Me.TextBox7.Tag), CInt(Me.TextBox8.Text), Me.TextBox11.Text, Me.tipoPrecio, Me.detPresupuestoVentas, Me.detCobranza, Me.TextBox13.Text, Principal.IpMaquina3, Me.tipoventaneta, confirmarpresupuesto,
                                                Math.Abs(Val(ChkAnticipo.Checked)), "Nel", TextBox3.Text)

                If Me.TextBox1.Text = 0 Then
                    Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    ' The stored number can differ from the one shown in TextBox4, for example 106
                    ' stored while 105 was shown, so the user is told the real one.
                    numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, Principal.EmpCodigo, True)
                    If Not numero = TextBox4.Text Then
                        Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                    Else
                        Mensaje("Presupuesto grabado correctamente")
                    End If
                End If
            End If
            ' After an insert the caption is still "&Grabar", so only one of the two branches runs
            ' per call.
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                If Not sentPresupuestoVenta.Modificar(CLng(Me.TextBox1.Text), CLng(Me.TextBox2.Tag), CInt(Me.TextBox3.Tag),
                                                Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase,
                                                CInt(Me.TextBox7.Tag), Me.TextBox8.Text, CLng(Me.TextBox11.Text), Me.detPresupuestoVentas, Me.TextBox13.Text
                                                ) Then
                    Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                    Exit Sub
                Else
                    Mensaje("Presupuesto Modificado correctamente")
                End If
            End If

            ' Undoes the locks set by Modificar before the form returns to browsing.
            Me.GroupBox2.Enabled = True
            Me.GroupBox7.Enabled = True
            Me.TextBox2.ReadOnly = False

            Me.HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' Printing runs before Nuevo, which clears the fields and the detail.
            Call ImprimirPresupuesto()
            Call Nuevo()

        End If
    End Sub
    Private Sub confirmarPresupuestoRemision()
        ' Reset first so that closing the dialog without typing leaves sino empty, which Grabar
        ' treats as a refusal.
        sino = ""
        Dim OPFormaPago As New frmMensajeSiNo
        OPFormaPago.TextBox19.Focus()
        OPFormaPago.Text = "Confirmación "
        OPFormaPago.Label35.Text = "DESEA REGISTRAR ESTE PRESUPUESTO PARA REMISION"
        OPFormaPago.Label1.Text = "DESEA CONTINUAR? "
        OPFormaPago.ShowDialog()
        ' Trimmed and upper-cased so " si " matches "SI".
        sino = OPFormaPago.TextBox19.Text.Trim.ToUpper
        OPFormaPago.Dispose()
    End Sub
#End Region

#Region "Cancelar Nuevo Presupuesto"

    Private Sub Cancelar()
        ' Cancelling is refused while any detail entry field still holds text.
        If Not Me.TextBox9.Text = "" Or Not Me.TextBox10.Text = "" Or Not Me.TxtMoneda3.Text = "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            Me.TextBox9.Focus()
            Exit Sub
        End If
        Dim MensajeEliminar As New frmMensaje
        MensajeEliminar.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' No is preselected so that pressing Enter does not discard the quote.
        MensajeEliminar.cmdNo.Select()
        MensajeEliminar.ShowDialog()

        If MensajeEliminar.DialogResult = vbYes Then
            ' The detail table is cleared explicitly before the other clearing steps run.
            Me.detPresupuestoVentas.Clear()
            limpiar()
            limpiarDetalle()
            Me.GroupBox2.Enabled = True
            Me.GroupBox7.Enabled = True
            Me.HabilitarBotones()
            CargarDatos = True
            Call VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
        MensajeEliminar.Dispose()
    End Sub

#End Region

#Region "Eliminar Presupuesto"

    Private Sub Eliminar()
        ' The quote number is read only for the refusal message below.
        Dim asNumero As String = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")

        ' Same rule as in Modificar: a quote linked to a sale cannot be deleted.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then
            Mensaje("El presupuesto Nro. (" & asNumero & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " "))
            Exit Sub
        Else
            Dim MensajeEliminar As New frmMensaje
            MensajeEliminar.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            MensajeEliminar.ShowDialog()

            If MensajeEliminar.DialogResult = vbYes Then
                If sentPresupuestoVenta.eliminar(Val(TextBox1.Text), Principal.SucCodigo) Then
                    Mensaje("Presupuesto eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    ' Reloads the navigation set right away, after CargarDatos is set, so the
                    ' deleted quote is no longer shown.
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El presupuesto no se ha eliminado")
                End If
            End If
            MensajeEliminar.Dispose()
        End If
        ' Focus returns to Nuevo whether or not anything was deleted.
        Me.cmdNuevo.Focus()
    End Sub

#End Region


#Region "Recorrer Registros"

    ''' <summary>
    ''' Each move resets EstadoDetalle, reloads the set when CargarDatos is set, then repositions
    ''' and rebinds the fields.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0

        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The BindingContext currency manager keeps Position within range, so Siguiente on the
        ' last record stays there.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 selects the last row of the current set.
        Me.BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub VerificarDatos()
        If Me.CargarDatos = True Then
            Me.dsRecorrer.Clear()
            ' The dataset is replaced by a new query filtered by company, tipoPrecio and
            ' tipoventaneta. The flag is then cleared so later moves reuse this set.
            Me.dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(Principal.EmpCodigo, tipoPrecio, tipoventaneta)
            Call AsignarDataBinds(dsRecorrer)
            Me.CargarDatos = False
        End If
    End Sub

#End Region

End Class
End Namespace
