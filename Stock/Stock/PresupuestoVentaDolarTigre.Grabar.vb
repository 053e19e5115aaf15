' Manages a sales quote through its whole life on this form: starting a new one, switching an
' existing one to editing, voiding, deleting, validating and saving it, and browsing saved quotes.
' Nuevo and Modificar set cmdGrabar's caption to "&Grabar" or "&GrabarMod.", and Grabar reads that
' caption to choose between inserting and modifying; after saving it prints and calls Nuevo again.
' CargarDatos is set after each successful write so that VerificarDatos reloads dsRecorrer before
' the next navigation. The field sino carries the answer typed into confirmation dialogs back to
' Grabar, and Option Compare Text makes its string comparisons case-insensitive.
Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports SentPresupuestoVenta
Imports FnFE

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    Private ReadOnly sentFuncion As Funcion.Funcion
    Private ReadOnly sentPresupuestoVenta As Global.SentPresupuestoVenta.PresupuestoVenta
    ''' <summary>
    ''' Dataset browsed by the navigation methods through its "Table" binding; VerificarDatos calls
    ''' Clear on it before replacing it, so it must already exist whenever CargarDatos is true.
    ''' </summary>
    Private dsRecorrer As DataSet
    ''' <summary>
    ''' Read after CargarPresupuestoConfig runs; zero makes the price box TxtMoneda4 read-only in
    ''' both Nuevo and Modificar.
    ''' </summary>
    Dim ModificaPrecio As Integer
    ''' <summary>
    ''' Quote number as stored after an insert, compared with the number typed in TextBox4 so the
    ''' user learns when they differ.
    ''' </summary>
    Private numero As String
    ''' <summary>
    ''' Trimmed, upper-cased answer from a confirmation dialog; it is empty when nothing was typed,
    ''' and it is overwritten by each dialog.
    ''' </summary>
    Private sino As String
    ''' <summary>
    ''' Passed both to insertar and to DsRecorrerCodigo, so the quotes that are saved and the quotes
    ''' that are browsed use the same value.
    ''' </summary>
    Private ReadOnly tipoventaneta As Integer

    ''' <summary>
    ''' Draws a six-segment outline around control a, whose Location, Width and Height are read
    ''' through late binding. For a control at (100, 50) that is 80 wide and 20 high, Linea1 is a
    ''' vertical bar at x 98 from y 25, 45 tall. Linea6 runs along the top at y 25 to x 162, and
    ''' Linea5 drops from there to y 50. Linea4 and Linea3 close the right side, and Linea2 is the
    ''' bottom edge at y 69.
    ''' </summary>
    Public Sub MoverLinea(a As Object, Mostrar As Boolean)
        ' Each line is brought in front of the other controls so the outline is drawn over the
        ' control it surrounds.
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
    ''' Resets the header and detail, then fills in the defaults a new quote needs.
    ''' </summary>
    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()

        ' The branch number is shown as text, while the Tag keeps the branch code, which Grabar
        ' passes to insertar.
        Me.TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Me.TextBox17.Tag = SucCodigo
        Me.Label31.Text = SucDescripcion
        CargarPresupuestoConfig()

        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' A date that is already filled in is kept; today's date is used only when the box is
        ' empty.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        IvaPredeterminado()
        MonedaPredeterminadaDolares()

        ' The discount starts at 0 and can be edited only when CALCDESC is 1.
        Me.TxtMoneda17.Text = 0
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        Me.txtFocus.Text = "agregarNuevoDetalle()"

        ' The PRE voucher type must exist for this company. If it does not, the type is cleared
        ' with Tag 0 and the focus goes back so the user can pick another one.
        If Me.sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", EmpCodigo) Then
            Me.TextBox3.Text = "PRE"
            Me.TextBox3.Tag = Me.sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, True)
            Me.Label20.Text = Me.sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, True)
        Else
            Mensaje("No existe el tipo de comprobante PRE previsto para este movimiento!!")
            Me.TextBox3.Tag = 0
            Me.TextBox3.Text = ""
            Me.TextBox3.Focus()
        End If

        ' The caption "&Grabar" is the marker that makes Grabar insert instead of modify.
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox8.Text = "1"
        Me.TextBox3.Focus()
        TextBox2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Editing is refused once the quote is linked to a sale, meaning the largest CODVENTAS found
    ''' for it is non-zero. Val turns an empty or non-numeric code into 0.
    ''' </summary>
    Private Sub Modificar()
        If Me.sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & Me.sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") & " !!")
        Else
            Dim frmm As New frmMensaje()
            frmm.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            frmm.ShowDialog()
            If frmm.DialogResult = DialogResult.Yes Then

                CargarPresupuestoConfig()
                limpiarDetalle()
                If ModificaPrecio = 0 Then
                    TxtMoneda4.ReadOnly = True
                Else
                    TxtMoneda4.ReadOnly = False
                End If
                IvaPredeterminado()
                If CALCDESC = 1 Then
                    TxtMoneda17.ReadOnly = False
                Else
                    TxtMoneda17.ReadOnly = True
                End If

                ' The header groups are locked while editing. The customer stays editable only for
                ' the generic code "9999".
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
                TextBox2.ReadOnly = True
                If Me.TextBox2.Text = "9999" Then
                    Me.TextBox2.ReadOnly = False
                Else
                    Me.TextBox2.ReadOnly = True
                End If
                DeshabilitarBotones()
                ' This caption routes Grabar to sentPresupuestoVenta.Modificar.
                Me.cmdGrabar.Text = "&GrabarMod."
            End If
            frmm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Finds the sale linked to the quote and refuses to void it if FACTURAAFECTADA already has
    ''' rows for that sale. When no sale is linked, vcodventa is 0 and the check runs against code
    ''' 0.
    ''' </summary>
    Private Sub Anular()
        Dim vcodventa As Long
        If Me.TextBox1.Text.Length > 0 Then
            vcodventa = Me.sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & CLng(Me.TextBox1.Text) & " ")
            If Me.sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & vcodventa & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else
                Dim frmn As New frmMensaje()
                frmn.lblMensaje.Text = "Desea anular el Comprobante"
                frmn.ShowDialog()
                If frmn.DialogResult = DialogResult.Yes Then
                    ' On success CargarDatos is set so the next navigation reloads, and the grid
                    ' is restyled and rebound to the emptied detail table.
                    If sentPresupuestoVenta.anular(CLng(Me.TextBox1.Text), SucCodigo, detPresupuestoVentas, detCobranza) Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        Me.limpiar()
                        Me.limpiarDetalle()
                        Call MakeDataStyleConColor()
                        Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                frmn.Dispose()
            End If
        End If
    End Sub

    Private Sub Grabar()
        Dim contador As Integer = 0
        ' contador becomes 1 only when the remision box is checked and the answer is SI. It is
        ' passed to insertar, and Modificar does not receive it.
        If cb_remision.Checked = True Then
            Call confirmarPresupuestoRemision()
            If sino = "SI" Then
                contador = 1
            End If
        End If

        ' Each check shows a message, moves the focus and stops at the first failure, so nothing
        ' is saved until every field passes.
        If Me.TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            Me.TextBox17.Focus()
        ElseIf Me.TextBox2.Tag = 0 Or Me.TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            Me.TextBox2.Focus()
            'Controles de Formapago
        ElseIf Me.TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            Me.TextBox6.Focus()
        ElseIf Me.TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda1.Focus()
        ElseIf Val(Me.TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
        ElseIf Me.TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda2.Focus()
        ElseIf Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
        ElseIf Me.detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & Me.TextBox4.Text & " no contiene lineas de Detalle ")
        ElseIf Not Me.TextBox9.Text = "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            Me.TextBox9.Focus()
        Else
            ' An empty discount skips the check. An answer of NO, in any case because of Option
            ' Compare Text, or an empty one stops the save.
            If TxtMoneda17.Text <> "" AndAlso TxtMoneda17.Text > 50 Then
                ' A discount of 60 opens confirmardescuento, which leaves its answer in sino,
                ' while exactly 50 skips it.
                confirmardescuento()
                If sino = "NO" Or sino = "" Then
                    TxtMoneda17.Focus()
                    Exit Sub
                End If
            End If
            ' More than 20 detail lines block saving only while EstadoDetalle is 0.
            If Me.detPresupuestoVentas.Rows.Count > 20 And Me.EstadoDetalle = 0 Then
                MsgBox("Ha superado el lìmite de lineas: " & vbCrLf &
                          "** 20 líneas de detalle " & vbCrLf &
                          "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            ElseIf Me.TxtMoneda7.Text > 0 Then
                ' A non-zero exempt amount in TxtMoneda7 blocks the save.
                MsgBox("No está permitido ingresar valores exentos de IVA " & vbCrLf &
                          "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Else
                If Me.cmdGrabar.Text = "&Grabar" Then
                    Me.TextBox1.Text = sentPresupuestoVenta.insertar(Me.TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Text, Me.TextBox11.Text, tipoPrecio, Me.detPresupuestoVentas, Me.detCobranza, Me.TextBox13.Text, IpMaquina3, tipoventaneta, contador, 0, "Nel", Me.TextBox3.Text)
                    ' insertar returns the new quote code, and 0 means the insert failed; in that
                    ' case the form stays in entry mode for another attempt.
                    If CDbl(Me.TextBox1.Text) = 0 Then
                        Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                        Exit Sub
                    Else
                        numero = Me.sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Me.TextBox1.Text, EmpCodigo, True)
                        If Not numero = Me.TextBox4.Text Then
                            Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                        Else : Mensaje("Presupuesto grabado correctamente")
                        End If
                    End If
                End If
                ' This is a separate If rather than an ElseIf, but the insert path leaves the
                ' caption unchanged, so only one of the two branches runs.
                If Me.cmdGrabar.Text = "&GrabarMod." Then
                    ' Modificar receives no currency, exchange rates, branch or remision flag, so
                    ' those keep the values stored when the quote was inserted.
                    If Not sentPresupuestoVenta.Modificar(Me.TextBox1.Text, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, CDate(Me.TextBox5.Text), Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Text, Me.TextBox11.Text, Me.detPresupuestoVentas, Me.TextBox13.Text) Then
                        Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                        Exit Sub
                    Else
                        Mensaje("Presupuesto Modificado correctamente")
                    End If
                End If
                ' Re-enables the groups that Modificar disabled and marks the browsing data for
                ' reload.
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False
                Call HabilitarBotones()
                cmdNuevo.Focus()
                CargarDatos = True
                ' Printing happens before Nuevo clears the form for the next quote.
                ImprimirPresupuesto()
                Call Nuevo()
            End If
        End If
    End Sub

    Private Sub confirmarPresupuestoRemision()
        ' sino is reset first, so closing the dialog without typing anything yields an empty
        ' answer, and Grabar treats that as not SI.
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

    Private Sub Cancelar()

        ' Cancelling is blocked while any detail entry field still holds text, the same rule
        ' Grabar applies to TextBox9.
        If Me.TextBox9.Text <> "" Or Me.TextBox10.Text <> "" Or Me.TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            Me.TextBox9.Focus()
        Else
            Dim frmn As New frmMensaje()
            frmn.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
            frmn.cmdNo.Select()
            frmn.ShowDialog()
            If frmn.DialogResult = DialogResult.Yes Then
                ' Clears the detail rows before resetting the fields, and then reloads the
                ' browsing data through VerificarDatos.
                Me.detPresupuestoVentas.Clear()
                Me.limpiar()
                Me.limpiarDetalle()
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                Call HabilitarBotones()
                CargarDatos = True
                VerificarDatos()
                cmdNuevo.Focus()
            End If
            frmn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same linked-sale guard as Modificar and reports the stored quote number in the
    ''' refusal message.
    ''' </summary>
    Private Sub Eliminar()
        Dim numra As String
        numra = CStr(Me.sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " "))
        If Me.sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") <> 0 Then
            Mensaje("El presupuesto Nro. (" & numra & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & CStr(Me.sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ")))
        Else
            Dim frm As New frmMensaje()
            frm.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                If sentPresupuestoVenta.eliminar(Val(Me.TextBox1.Text), SucCodigo) Then
                    Mensaje("Presupuesto eliminado correctamente")
                    Me.limpiar()
                    CargarDatos = True
                    Me.VerificarDatos()
                    Me.limpiarDetalle()
                Else : Mensaje("El presupuesto no se ha eliminado")
                End If
            End If
            frm.Dispose()
        End If
        ' The focus returns to cmdNuevo on every path, whether the delete succeeded, failed or was
        ' refused.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads the data if a write has flagged it,
    ''' moves the binding position and rebinds the fields. The position is clamped to the range of
    ''' rows, so Siguiente on the last row and Anterior on the first stay where they are.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        Me.AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        Me.AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        Me.AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        Me.VerificarDatos()
        ' Count - 1 selects the last row of the table.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        Me.AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Clears the old dataset before fetching a fresh one, rebinds the fields and lowers the flag,
    ''' so the query runs once per write instead of on every move.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Me.dsRecorrer.Clear()
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(EmpCodigo, tipoPrecio, tipoventaneta)
            Call AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
