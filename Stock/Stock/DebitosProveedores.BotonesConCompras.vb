' Handles the toolbar buttons and the record workflow of a supplier-debit form. Each button
' forwards to a method that browses the rows of dsRecorrer, starts a new entry, checks whether an
' existing voucher may be edited, validates and saves through sentDebitosProveedores, or cancels.
' Browsing and cancelling reload their rows with VerificarDatosComprasExternas when Me.Tag is 2
' and with VerificarDatos otherwise. The caption of cmdGrabar doubles as the mode flag: Nuevo sets
' "&Grabar", Modificar sets "&GrabarMod.", Grabar chooses insert or update from it, and Cancelar
' restores it. Option Compare Text makes every string comparison here case-insensitive, including
' those caption checks.
Option Compare Text

Imports sentDebitosProveedores
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbParameter
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Runtime.InteropServices

Namespace stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a frame from six line controls around control a, which is read late-bound. For a at
    ''' (100,50) with width 80 and height 20: Linea1 runs down the left from y 25 to 70, Linea2 runs
    ''' along the bottom at y 69 from x 98 to 182, Linea3 runs down the right from y 48, and Linea6
    ''' runs along the top at y 25 from x 98 to 162. Linea5 drops from that top edge at x 162, and
    ''' Linea4 joins it to the right edge at y 48, which leaves a notch in the top-right corner.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        ' The lines are brought in front so that control a and its neighbours cannot cover them.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        ' One flag shows or hides all six lines, so the frame appears and disappears as a whole.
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
    ''' Each click handler only forwards to the method of the same name, so all of the behaviour
    ''' lives in those methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click

        Nuevo()

    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click

        Grabar()

    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

        Modificar()

    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click

        Cancelar()


    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click

        Eliminar()


    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click

        Primero()

    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click

        Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click

        Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click

        Ultimo()

    End Sub

    Private Sub cmdbuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click

        BuscarXNumero()

    End Sub

    ''' <summary>
    ''' Every browse method follows the same order: clear both detail-state flags, reload
    ''' dsRecorrer, move the binding position, then rebind the controls. The reload comes first so
    ''' that edits saved since the last move are visible.
    ''' </summary>
    Public Sub Primero()

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        ' A Tag of 2 marks the form as opened for external purchases, which selects the other row
        ' source.
        If Me.Tag = 2 Then

            VerificarDatosComprasExternas()
        Else
            VerificarDatos()
        End If
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        ' The binding position alone does not update the controls; AsignarDataBinds copies the
        ' current row into them.
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        If Me.Tag = 2 Then

            VerificarDatosComprasExternas()
        Else
            VerificarDatos()
        End If
        ' The binding manager keeps Position inside the row range, so on the last row this leaves
        ' the position unchanged.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Anterior()

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        If Me.Tag = 2 Then

            VerificarDatosComprasExternas()
        Else
            VerificarDatos()
        End If
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Ultimo()

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        If Me.Tag = 2 Then

            VerificarDatosComprasExternas()
        Else
            VerificarDatos()
        End If
        ' The last row is Count - 1 because positions start at 0.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)


    End Sub


    ''' <summary>
    ''' Resets the form for a new voucher. It clears the header, amount and label fields, rebuilds
    ''' the payment and installment structures, applies the defaults, and switches to insert mode.
    ''' </summary>
    Private Sub Nuevo()

        ' The screen shows the branch number looked up for SucCodigo. The code itself is kept in
        ' Tag, because insertar1 receives TextBox17.Tag.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        TextBox17.Tag = SucCodigo
        Label9.Text = SucDescripcion
        TxtMoneda9.Text = ""
        limpiardetallepago()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox1.Text = ""
        TextBox22.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Text = 0
        Label10.Text = ""
        Label11.Text = ""
        Label17.Text = ""
        Label16.Text = ""
        Label21.Text = ""

        MakeTableFpago()
        MakeDataStyleCobranza()

        ' A new DataSet has no tables, so DgCuotas is left without a source until the installments
        ' are loaded again.
        myDataSet = New DataSet("detCobranzas")
        DgCuotas.DataSource = myDataSet.tables("detCobranzas")
        textfocus2.Text = "agregarcuotas()"
        TextBox9.Text = 5

        ' Disabling the buttons and setting the caption to "&Grabar" is what makes Grabar take the
        ' insert path.
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        DecimalMoneda()

        ' TextBox6 was cleared above, so the default currency is applied unless one of the calls
        ' in between has filled the box.
        If TextBox6.Text = "" Then

            MonedaPredeterminada()

        End If
        CentroCostoPredeterminada()
        TipoGastoPredeterminado()

        ' An empty date defaults to funFecha.
        If TextBox7.Text = "" Then

            TextBox7.Text = funFecha()

        End If
        ' The tax rows are cleared because mIVA is passed to insertar1 and would otherwise save
        ' the previous voucher's lines again.
        mIVA.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Works like Nuevo, except that it leaves TextBox2 to TextBox7 and Label10, Label11 and
    ''' Label17 untouched. Supplier, voucher type, number, date, currency and responsible therefore
    ''' carry over, and the currency and date defaults only fill boxes that are still empty.
    ''' </summary>
    Private Sub Nuevo_compras()


        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        TextBox17.Tag = SucCodigo
        Label9.Text = SucDescripcion
        TxtMoneda9.Text = ""
        limpiardetallepago()
        TextBox1.Text = ""
        TextBox22.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Text = 0
        Label16.Text = ""
        Label21.Text = ""
        MakeTableFpago()
        MakeDataStyleCobranza()

        myDataSet = New DataSet("detCobranzas")
        DgCuotas.DataSource = myDataSet.tables("detCobranzas")
        textfocus2.Text = "agregarcuotas()"
        TextBox9.Text = 5

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        DecimalMoneda()

        If TextBox6.Text = "" Then

            MonedaPredeterminada()

        End If
        CentroCostoPredeterminada()
        TipoGastoPredeterminado()

        If TextBox7.Text = "" Then

            TextBox7.Text = funFecha()

        End If
        mIVA.Rows.Clear()

    End Sub


    ''' <summary>
    ''' Runs a chain of checks against the purchase in TextBox8, and the first one that fails ends
    ''' the method with a message. Only if every check passes is the user asked to confirm, and on
    ''' Yes the form enters update mode.
    ''' </summary>
    Private Sub Modificar()
        ' The form only edits purchases whose ESTADO is "5". Every other purchase has to be edited
        ' through Stock.
        If sentFuncion.Descripcion_Tabla("ESTADO", "COMPRAS", "CODCOMPRA", Val(TextBox8.Text), EmpCodigo, True) <> "5" Then
            Mensaje("Este comprobante se debe modificar por Stock")
            Exit Sub
        End If

        ' Under the RadioButton2 modality the balance must also pass ComparaSaldo against the
        ' total in TxtMoneda7.
        If RadioButton2.Checked = True Then

            If sentDebitosProveedores.ComparaSaldo(Val(TextBox8.Text.Trim), TxtMoneda7.Text, EmpCodigo) = False Then
                Mensaje("Este Comprobante no se puede modificar")
                Exit Sub
            End If

        End If
        Dim CodCompra As Long = Val(TextBox8.Text)
        Dim NroOrden As Long
        Dim Hay As Long

        ' Maximo returns the highest payment-order number for this purchase, and that one order is
        ' then checked for cheques.
        NroOrden = sentFuncion.Maximo("NROORDEN", "ORDENPAGO WHERE CODCOMPRA = " & CodCompra & " ")
        ' Verificamos si la compra tiene chequeras
        Hay = sentFuncion.Validar_Tabla("NROORDEN", "ORDENPAGOCHEQUE", "NROORDEN", NroOrden, EmpCodigo, True)
        If Hay > 0 Then
            ' Si posee no puede modificar
            Mensaje("Este Comprobante no se puede Modificar, ya posee Cheque")
            Exit Sub
        End If

        ' Verificamos si la compra posee Retenteciones
        Hay = sentFuncion.Maximo("CODCOMPRA", "PAGORETENFACTURA WHERE CODCOMPRA = " & CodCompra & " ")
        If Hay > 0 Then
            ' Si posee no puede modificar
            Mensaje("Este Comprobante no se puede Modificar, ya posee Retencion")
            Exit Sub
        End If
        ' Verificamos si la compra posee notas de credito
        Hay = sentFuncion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & CodCompra & " ")
        If Hay > 0 Then
            ' Si posee no puede modificar
            Mensaje("Este Comprobante no se puede Modificar, posee Nota de Credito")
            Exit Sub
        End If

        'si la compra esta afectada 
        Hay = sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & CodCompra & " ")
        If Hay > 0 Then
            ' Si posee no puede modificar
            Mensaje("Este comprobante no se puede modificar porque ya tiene pagos aplicados")
            Exit Sub
        End If

        Dim fMensaje As New frmMensaje
        fMensaje.lblMensaje.Text = "Desea modificar el Comprobante"

        fMensaje.ShowDialog()
        ' If the user declines, the form stays in browse mode with nothing changed.
        If fMensaje.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()

            TextBox7.Focus()
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        fMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Validates the header and then either inserts or updates, depending on the caption of
    ''' cmdGrabar. The ElseIf chain reports only the first missing field and puts the focus on it.
    ''' </summary>
    Private Sub Grabar()
        Dim cadenabusqueda() As String = New String(999999) {}
        If TextBox2.Text.Trim = "" Then
            Mensaje("No ha seleccionado un Proveedor")
            TextBox2.Focus()

        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("No ha seleccionado un tipo de comprobante")
            TextBox3.Focus()
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Numero de comprobante")
            TextBox6.Focus()

        ElseIf TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            TextBox7.Focus()
        ElseIf TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese el Responsable")
            TextBox5.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox4.Focus()
        ElseIf TxtMoneda1.Text = "" Or TxtMoneda1.Text = "0" Then
            Mensaje("No ha cargado una Cotización1")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Or TxtMoneda2.Text = "0" Then
            Mensaje("No ha cargado una Cotización2")
            TxtMoneda2.Focus()
        ElseIf TxtMoneda7.TxtMonedaBase = 0 Then
            Mensaje("La factura debe tener un Importe")
            TxtMoneda6.Focus()
        ElseIf TextBox11.Text.Length = 0 Then
            Mensaje("Indique la Modalidad de Pago del Comprobante")
            RadioButton1.Focus()
        ElseIf TextBox12.Text.Length = 0 Then
            Mensaje("Ingrese el centro de costo")
            TextBox12.Focus()
        Else

            TxtMoneda1.TextoText(TxtMoneda1.Text)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            TxtMoneda3.TextoText(TxtMoneda3.Text)
            TxtMoneda4.TextoText(TxtMoneda4.Text)
            TxtMoneda5.TextoText(TxtMoneda5.Text)
            TxtMoneda6.TextoText(TxtMoneda6.Text)
            TxtMoneda7.TextoText(TxtMoneda7.Text)
            TxtMoneda8.TextoText(TxtMoneda8.Text)
            TxtMoneda9.TextoText(TxtMoneda9.Text)
            TxtMoneda13.TextoText(TxtMoneda13.Text)
            TxtMoneda14.TextoText(TxtMoneda14.Text)

            ' Under RadioButton2 at least one installment row is required. The installment total
            ' in TxtMoneda14 must also equal the voucher total in TxtMoneda7.
            If RadioButton2.Checked = True Then

                If detcobranza.Rows.Count = 0 Then
                    Mensaje("Ingrese las cuotas")
                    NumericUpDown1.Focus()
                    Exit Sub
                End If

                Dim nuevoimporte As Decimal = CDec(TxtMoneda14.Text)
                Dim nuevoimporteTotal As Decimal = CDec(TxtMoneda7.Text)
                If nuevoimporte <> nuevoimporteTotal Then
                    ' The mismatch only blocks the save when TextBox11 is above 0. For example, a
                    ' total of 1000 against installments of 900 with TextBox11 at "1" stops here
                    ' and sets CargarFormaPago to 3.
                    If TextBox11.Text > 0 Then
                        Mensaje("El importe total de Cuotas  debe coincidir con el importe total del Comprobante")
                        CargarFormaPago = 3
                        NumericUpDown1.Focus()
                        Exit Sub
                    End If

                End If



            End If
            If Me.cmdGrabar.Text = "&Grabar" Then


                ' insertar1 returns the new purchase code, which is placed straight into TextBox8.
                TextBox8.Text = sentDebitosProveedores.insertar1(TextBox12.Tag, 1, TextBox4.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, _
                              TextBox2.Tag, TextBox3.Tag, TextBox6.Text, TextBox7.Text, _
                              TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                              TxtMoneda6.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, _
                              TxtMoneda7.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TextBox5.Text, TextBox9.Text, detcobranza, TextBox1.Tag, TextBox11.Text, mIVA, Label21.Text, TextBox13.Text)

                ' A returned code of 0 means the insert failed. Exiting here keeps the form in
                ' insert mode so that the user can retry.
                If TextBox8.Text <> 0 Then
                    DCoddebitocli = TextBox8.Text
                    Mensaje("El registro se ha guardado correctamente")
                Else
                    Mensaje("Registro no se ha guardado, vuelva a intentarlo")
                    Exit Sub
                End If

                Dim fMensaje As New frmMensaje
                fMensaje.lblMensaje.Text = "Desea Imprimir el Comprobante.?"

                fMensaje.ShowDialog()
                If fMensaje.DialogResult = DialogResult.Yes Then
                    ImprimirOrdenPago()
                Else
                    Mensaje("Comprobante no Impreso...")
                End If
                fMensaje.Dispose()
            End If

            ' After an insert the caption is still "&Grabar", so the Else branch below is the one
            ' that runs.
            If Me.cmdGrabar.Text = "&GrabarMod." Then

                If sentDebitosProveedores.Modificar(TextBox12.Tag, TextBox8.Text, TextBox4.Tag, _
                              UsuCodigo, EmpCodigo, TextBox17.Tag, _
                              TextBox2.Tag, TextBox3.Tag, TextBox6.Text, TextBox7.Text, _
                              TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, _
                              TxtMoneda7.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TextBox5.Text, detcobranza, TextBox1.Tag, TextBox11.Text, mIVA, Label21.Text) = False Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Exit Sub
                Else

                    Mensaje("Registro modificado correctamente")
                    valor = 1
                End If
                Dim fMensaje As New frmMensaje
                fMensaje.lblMensaje.Text = "Desea Imprimir el Comprobante.?"

                fMensaje.ShowDialog()
                If fMensaje.DialogResult = DialogResult.Yes Then
                    ImprimirOrdenPago()
                Else
                    Mensaje("Comprobante guardado Correctamente")
                End If
                fMensaje.Dispose()
            Else
                ' When Tag is 1 the form closes after an insert. Otherwise it goes back to browse
                ' mode, with CargarDatos set.
                If Me.Tag = 1 Then
                    Close()

                Else
                    CargarDatos = True
                    HabilitarBotones()
                    Me.cmdNuevo.Focus()
                End If

            End If


        End If
    End Sub

    ''' <summary>
    ''' Discards the current entry and re-enables the buttons. It then resets only the caption when
    ''' an edit is cancelled, and reloads the records and the installment view when a new entry is
    ''' cancelled.
    ''' </summary>
    Private Sub Cancelar()

        detcobranza.Clear()
        limpiar()
        HabilitarBotones()

        CargarDatos = True

        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            ' In external-purchase mode, Nuevo and Buscar stay disabled.
            If Me.Tag = 2 Then
                Me.cmdNuevo.Enabled = False
                Me.cmdBuscar.Enabled = False
                VerificarDatosComprasExternas()
            Else
                VerificarDatos()
            End If
            CargaFacturaCobrar()
            CargarDatos = True
            MonedaCotizacion()
            DgCuotas.DataBindings.Clear()
            ' cuentacuota is set back to 0 before the second CargaFacturaCobrar, so the count used
            ' below comes from that second call alone.
            cuentacuota = 0

            CargaFacturaCobrar()

            If cuentacuota > 0 Then
                MakeTotalesCobranza()


                ' A count of 1 is shown as 0 in NumericUpDown1, and larger counts are shown as
                ' they are. TextBox22 receives fechaPV in both cases.
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                    TextBox22.Text = fechaPV
                Else
                    NumericUpDown1.Value = cuentacuota
                    TextBox22.Text = fechaPV
                End If

            End If


            DecimalMoneda()
            totales()
            EstadoDetalle = 0
            EstadoDetalle2 = 0
            Me.cmdNuevo.Focus()

        End If

    End Sub


End Class
End Namespace
