' Handles the save-and-edit lifecycle of a sales budget form: starting a new budget, switching to
' edit mode, voiding, deleting, cancelling, validating and persisting, and moving between saved
' records. The mode lives in cmdGrabar.Text. Nuevo sets it to "&Grabar" and Modificar sets it to
' "&GrabarMod.", and Grabar reads it to choose between insert and modify. The CargarDatos flag
' tells VerificarDatos to requery dsRecorrer, so every action that changes stored data sets it
' before navigation runs again. Option Compare Text makes string tests such as sino = "NO" and the
' cmdGrabar.Text checks case-insensitive.
Option Compare Text

Imports Funcion
Imports LaMarvin.Windows.Forms
Imports System.Data.SqlClient
Imports BD.ConexSql
Imports MetroFramework
Imports MetroFramework.Components
Imports CrystalDecisions.CrystalReports.Engine
Imports BD
Imports CrystalDecisions.Shared
Imports Emailer
Imports FacturacionElectronica
Imports System.Web.Mail


Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws six thin line controls around control a; a is Object, so Location, Width and Height
    ''' resolve late-bound. For a at (100,50), 80 wide: left edge x=98 from y=25 to 70, top edge
    ''' y=25 from x=98 to 162, a short drop at x=162 to y=50, a step at y=48 to x=179, right edge at
    ''' x=179 down to 70, and the bottom at y=69 up to x=182.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        ' Brought to front so the lines paint over a and its neighbours instead of hiding behind
        ' them.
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

        ' The bottom edge uses a fixed offset of 19 below a.Location.Y, not a.Height, while the
        ' right edge does use a.Height.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

    ''' <summary>
    ''' Resets both header and detail, then fills defaults from the session: branch, date, VAT,
    ''' detail currency, zero discount and the "PRE" document type.
    ''' </summary>
    Private Sub Nuevo()

        limpiar()
        limpiarDetalle()

        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo, True)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        ' Runs before the ModificaPrecio test so price editability follows the loaded
        ' configuration.
        CargarPresupuestoConfig()

        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The date is filled only when still empty.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        IvaPredeterminado()

        MonedaPredeterminadaDetalle()
        TxtMoneda17.Text = 0

        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        txtFocus.Text = "agregarNuevoDetalle()"


        ' The "PRE" document type must exist for the company; its code goes to the Tag and its
        ' description to Label20, and the save path later passes both the Tag and the text.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", Principal.EmpCodigo) = True Then

            TextBox3.Text = "PRE"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)

        Else

            Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " previsto para este movimiento!!")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        End If


        DeshabilitarBotones()
        ' This caption is what makes Grabar take the insert branch.
        cmdGrabar.Text = "&Grabar"

        TextBox8.Text = 1

        TextBox3.Focus()


    End Sub

    ''' <summary>
    ''' Editing is refused when the budget is already tied to a sale, detected by a non-zero maximum
    ''' CODVENTAS for this CODPRESUPUESTO; the same query runs again to show the sale number.
    ''' </summary>
    Private Sub Modificar()

        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") & " !!")
        Else


            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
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


                ' These groups stay disabled until Grabar or Cancelar re-enables them.
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
                If TextBox2.Text = "9999" Then
                    TextBox2.ReadOnly = False
                Else
                    TextBox2.ReadOnly = False
                End If

                DeshabilitarBotones()
                ' This caption makes Grabar call sentPresupuestoVenta.Modificar instead of
                ' insertar.
                cmdGrabar.Text = "&GrabarMod."

            End If

            frmMensaje.Dispose()

        End If


    End Sub

    ''' <summary>
    ''' Voids the budget unless receipts exist. The inner Maximo finds the sale linked to the
    ''' budget, and the outer one looks for that sale in FACTURAAFECTADA; any value above 0 blocks
    ''' the void.
    ''' </summary>
    Private Sub Anular()
        If TextBox1.Text.Length > 0 Then
            Dim NumPres As Long
            ' Implicit String-to-Long conversion; text that is not numeric raises a conversion
            ' error here.
            NumPres = TextBox1.Text
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & NumPres & " ") & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Else
                Dim frmMensaje As New frmMensaje
                frmMensaje.lblMensaje.Text = "Desea anular el Comprobante"
                frmMensaje.ShowDialog()
                If frmMensaje.DialogResult = DialogResult.Yes Then
                    If sentPresupuestoVenta.anular(TextBox1.Text, Principal.SucCodigo, detPresupuestoVentas, detCobranza) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        ' Flagging a reload makes the next VerificarDatos requery the navigation
                        ' set without the voided record.
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyleConColor()
                        ' Rebinds the grid after the detail has been cleared and the style
                        ' rebuilt.
                        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                frmMensaje.Dispose()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs in a fixed order: the remission prompt, header checks, detail checks, the client's
    ''' cheque warnings, insert or modify by mode, refresh, an optional print, and finally Nuevo.
    ''' Any failed check exits before anything is written.
    ''' </summary>
    Private Sub Grabar()

        Dim cmbGrabarRemision As Integer = 0
        ' With remission checked, only the answer "SI" lets the save continue, and it is passed to
        ' insertar as flag 1; any other answer aborts the whole save.
        If cb_remision.Checked Then
            confirmarPresupuestoRemision()
            If sino = "SI" Then cmbGrabarRemision = 1 Else Exit Sub
        End If


        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            TextBox17.Focus()
            Exit Sub
        End If
        ' Or evaluates both sides, so an empty Tag still reaches the comparison with 0.
        If TextBox2.Tag = 0 Or TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            TextBox6.Focus()
            Exit Sub
        End If

        ' Both exchange rates must be present and non-zero; Val of non-numeric text is 0, so such
        ' text is rejected too.
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' Text still in TextBox9 means a detail line is being edited and has not been committed to
        ' detPresupuestoVentas.
        If TextBox9.Text <> "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub
        End If

        ' The discount text is converted implicitly for this numeric test; above 50 the user must
        ' confirm, and "NO" returns focus to the discount.
        If TxtMoneda17.Text > 50 Then
            Call confirmardescuento()
            If sino = "NO" Then
                TxtMoneda17.Focus()
                Exit Sub
            End If
        End If


        ' The 20-line limit applies only while EstadoDetalle is 0, which the navigation methods
        ' restore.
        If detPresupuestoVentas.Rows.Count > 20 And EstadoDetalle = 0 Then
            MsgBox("Ha superado el lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        If TxtMoneda7.Text > 0 Then
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbCrLf & "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        ' A single row with PorIva 0 is enough to reject the whole budget.
        For i As Integer = 0 To detPresupuestoVentas.Rows.Count - 1
            If detPresupuestoVentas.Rows(i)("PorIva") = 0 Then
                MsgBox("No está permitido ingresar productos exentos de IVA" & vbCrLf & "No puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Presupuesto Ventas")
                Exit Sub
            End If
        Next

        ' A non-zero result means the client has rejected cheques. Answering "NO", or closing the
        ' prompt without answering (""), clears the client and aborts.
        chequerechazado = sentFuncion.ChequeRechazado(TextBox2.Text, Principal.EmpCodigo)

        If chequerechazado <> 0 Then

            mensajecheque()

            If sino = "NO" Or sino = "" Then
                TextBox2.Text = ""
                TextBox2.Focus()
                Exit Sub

            End If

        End If

        ' The same rule as above, applied to cheques not yet deposited.
        chequenodepositado = sentFuncion.ChequeNodepositado(TextBox2.Text, Principal.EmpCodigo)

        If chequenodepositado <> 0 Then

            mensajechequeND()

            If sino = "NO" Or sino = "" Then
                TextBox2.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If

        End If


        ' insertar returns the new budget code into TextBox1, and a returned 0 means nothing was
        ' stored.
        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentPresupuestoVenta.insertar(TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text, TextBox11.Text, tipoPrecio, detPresupuestoVentas, detCobranza, TextBox13.Text, Principal.IpMaquina3, Tipoventaneta, cmbGrabarRemision, 0, "Nel", TextBox3.Text)
            If TextBox1.Text = 0 Then
                Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                ' The stored number can differ from the one typed in TextBox4; when it does, the
                ' user is told the number actually assigned.
                numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, Principal.EmpCodigo, True)
                If numero <> TextBox4.Text Then
                    Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                Else
                    Mensaje("Presupuesto grabado correctamente")

                End If

            End If
        End If


        ' This is a separate If rather than ElseIf, but insert never changes the caption, so only
        ' one branch runs per save.
        If cmdGrabar.Text = "&GrabarMod." Then
            If sentPresupuestoVenta.Modificar(TextBox1.Text, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text, TextBox11.Text, detPresupuestoVentas, TextBox13.Text) = False Then
                Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                Exit Sub
            Else
                Mensaje("Presupuesto Modificado correctamente")
            End If
        End If
        ' Undoes the disabling done by Modificar, and restores the client field.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True


        TextBox2.ReadOnly = False

        HabilitarBotones()
        cmdNuevo.Focus()
        ' CargarDatos is set before and after AsignarDataBindsBuscar, so whatever that call does
        ' to the flag, the next VerificarDatos reloads.
        CargarDatos = True
        AsignarDataBindsBuscar(TextBox1.Text)
        CargarDatos = True

        CargarDetalle()

        ' The default button is No, so pressing Enter skips printing.
        If MessageBox.Show("Está correcto el presupuesto cargado?", "VERIFIQUE DETALLE", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Call ImprimirPresupuesto()
        Else
            MessageBox.Show("No se ha impreso el detalle.")
        End If

        ' The form always ends ready for a new budget after a successful save.
        Nuevo()
    End Sub

    ''' <summary>
    ''' Leaves the typed answer, trimmed and upper-cased, in sino; closing the dialog without typing
    ''' leaves "", which Grabar treats as a refusal.
    ''' </summary>
    Private Sub confirmarPresupuestoRemision()
        sino = ""
        Dim frmMensajeSiNo As New frmMensajeSiNo
        frmMensajeSiNo.TextBox19.Focus()
        frmMensajeSiNo.Text = "Confirmación "
        frmMensajeSiNo.Label35.Text = "DESEA REGISTRAR ESTE PRESUPUESTO PARA REMISION"
        frmMensajeSiNo.Label1.Text = "DESEA CONTINUAR? "
        frmMensajeSiNo.ShowDialog()
        sino = frmMensajeSiNo.TextBox19.Text.Trim.ToUpper
        frmMensajeSiNo.Dispose()


    End Sub
    ''' <summary>
    ''' Refused while any detail entry field (TextBox9, TextBox10, TxtMoneda3) still holds an
    ''' uncommitted value.
    ''' </summary>
    Private Sub Cancelar()

        If TextBox9.Text <> "" Or TextBox10.Text <> "" Or TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub
        End If


        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' No is preselected so an accidental Enter keeps the work.
        frmMensaje.cmdNo.Select()
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult = DialogResult.Yes Then
            ' The detail table is emptied first, and the later reload then restores the saved
            ' record set.
            detPresupuestoVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
        frmMensaje.Dispose()


    End Sub

    ''' <summary>
    ''' Deletion follows the same link test as Modificar. This local numero hides the field of the
    ''' same name that Grabar uses.
    ''' </summary>
    Private Sub Eliminar()
        Dim numero As String
        numero = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ") <> 0 Then
            Mensaje("El presupuesto Nro. (" & numero & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " "))

        Else
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
                If sentPresupuestoVenta.eliminar(Val(TextBox1.Text), Principal.SucCodigo) = True Then
                    Mensaje("Presupuesto eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El presupuesto no se ha eliminado")
                End If
            End If

            frmMensaje.Dispose()
        End If
        ' Focus returns to cmdNuevo whatever the outcome.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle to 0, refreshes dsRecorrer if flagged, moves the
    ''' shared CurrencyManager position, then rebinds the controls.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so stepping past either end
        ' stays on the last or the first record.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 picks the last row; on an empty set it is -1.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Requeries only when CargarDatos is True and then clears the flag, so plain navigation reuses
    ''' the loaded set instead of hitting the database each time.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(Principal.EmpCodigo, tipoPrecio, Tipoventaneta)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
