' Saves, cancels, deletes and browses sales quotes on this form. Grabar checks the header and
' detail in a fixed order, asks for confirmations through dialogs that leave their answer in sino,
' then inserts or updates through sentPresupuestoVenta, reloads the saved record and offers
' printing. The browse methods move a position over dsRecorrer, the list of quote codes, and
' AsignarDataBinds fetches the full quote for the current code and copies its fields into the
' controls. The CargarDatos flag tells VerificarDatos when the list must be read again. Option
' Compare Text makes the string comparisons in this file ignore case.
Option Compare Text

Imports Funcion.Funcion
Imports SentPresupuestoVenta.PresupuestoVenta
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data
Imports System.Environment

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

#Region "-------Declaraciones------------"

#End Region

#Region "--------Metodos-----------------"
    ''' <summary>
    ''' Every failed check shows a message and leaves before any database call, so the order of the
    ''' checks decides which problem the user hears about first. aplica goes to insertar and becomes
    ''' 1 only when a remission quote is confirmed.
    ''' </summary>
    Private Sub Grabar()
        Dim aplica As Integer = 0

        ' An empty TextBox3 means no voucher type was resolved for this quote.
        If TextBox3.Text = "" Then
            Mensaje("No existe este tipo de comprobante")
            Exit Sub
        End If

        If TextBox4.Text = "" Or TextBox3.Text = "" Then
            Mensaje("No se puede grabar el presupuesto sin numeración")
            Exit Sub
        End If

        ' The quote number must be a nonzero integer. Integer.Parse raises an exception on text
        ' that is not an integer instead of returning a value.
        If Integer.Parse(TextBox4.Text) = 0 Then
            Mensaje("No se puede grabar el presuesto con numeración cero")
            Exit Sub
        End If

        ' With the remission box checked, the dialog answer decides the outcome. "SI" in any case
        ' sets aplica to 1. Any other answer, including an empty one, stops the save.
        If cb_remision.Checked Then
            confirmarPresupuestoRemision()
            If sino = "SI" Then
                aplica = 1
            Else
                Exit Sub
            End If
        End If

        'VERIFICACION DE LA CARGA DEL COMPROBANTE

        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            TextBox17.Focus()
            Exit Sub
        End If

        ' A Tag of 0 means no client code is attached, even when client text has been typed.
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

        ' Val returns 0 for text that does not start with a number, so "abc" also gets the zero
        ' quotation message.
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

        ' The detail table must hold at least one line before anything is written.
        If detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' Text left in TextBox9 means a detail line is still being edited and has not been applied
        ' to the detail table.
        If TextBox9.Text <> "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            TextBox9.Focus()
            Exit Sub
        End If

        ' A discount above 50 percent needs confirmation. For example, 60 opens
        ' confirmardescuento, and the answer "NO" returns focus to the discount box. Any other
        ' answer continues.
        If CDbl(TxtMoneda17.Text) > 50 Then
            confirmardescuento()
            If sino = "NO" Then
                TxtMoneda17.Focus()
                Exit Sub
            End If
        End If

        'validar el limite de lineas
        If detPresupuestoVentas.Rows.Count > 20 And EstadoDetalle = 0 Then
            ' The 20-line limit blocks only while EstadoDetalle is 0. For example, 21 rows with
            ' EstadoDetalle 0 stop the save here.
            MsgBox("Ha superado el lìmite de lineas: " & vbNewLine &
                       "** 20 líneas de detalle " & vbNewLine &
                       "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        'No permitido el exentos
        If TxtMoneda7.Text > 0 Then
            ' Any exempt total above zero blocks saving.
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbNewLine &
                      "No puede grabar este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        ' A zero VAT total held in TxtMoneda11.Tag also stops the save.
        If TxtMoneda11.Tag = 0 Then
            MsgBox("No está permitido ingresar valores exentos de IVA " & vbNewLine &
                       "No puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Prepuesto Ventas")
            Exit Sub
        End If


        ' A nonzero count of rejected cheques for this client and company opens a warning.
        ' Answering "NO", or closing without an answer, clears the client and aborts.
        chequerechazado = sentFuncion.ChequeRechazado(TextBox2.Text, EmpCodigo)

        If chequerechazado = 0 Then
        Else
            mensajecheque()
            If sino = "NO" Or sino = "" Then
                TextBox2.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' The same rule applies to cheques the client has not yet deposited.
        chequenodepositado = sentFuncion.ChequeNodepositado(TextBox2.Text, EmpCodigo)

        If chequenodepositado = 0 Then
        Else
            mensajechequeND()
            If sino = "NO" Or sino = "" Then
                TextBox2.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' The button caption selects the mode. "&Grabar" inserts and "&GrabarMod." updates. Any
        ' other caption skips both blocks and goes straight to the reload below.
        If cmdGrabar.Text = "&Grabar" Then

            ' insertar receives the codes held in the Tag properties and the base values from
            ' TxtMonedaBase. It returns the new quote code, which is written into TextBox1.
            TextBox1.Text = sentPresupuestoVenta.insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.Tag, TxtMoneda17.TxtMonedaBase,
                                                        TextBox7.Tag, TextBox8.Text, TextBox11.Text, tipoPrecio, detPresupuestoVentas, detCobranza, TextBox13.Text, IpMaquina3, tipoventaneta, aplica, Math.Abs(Val(Chk_Anticipo.Checked)), predeterminado, TextBox3.Text)

            ' A returned code of 0 means the insert failed, so nothing is reloaded or printed.
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            ' The stored number is read back because it can differ from the one typed. When it
            ' differs, the user is told the number actually used.
            numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox1.Text, EmpCodigo, True)

            If numero <> TextBox4.Text Then
                Mensaje("PRESUPUESTO GRABADO CON NUMERO:  " & numero)
            Else
                Mensaje("Presupuesto grabado correctamente")
            End If
        End If

        If cmdGrabar.Text = "&GrabarMod." Then
            ' Modificar returns False when the update fails. In that case the form stays in edit
            ' mode with its data intact.
            If Not sentPresupuestoVenta.Modificar(TextBox1.Text, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag,
                                                  TxtMoneda10.Tag, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, TextBox8.Text, TextBox11.Text, detPresupuestoVentas, TextBox13.Text) Then


                Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                Exit Sub
            End If
            Mensaje("Presupuesto Modificado correctamente")
        End If

        ' After a successful save the header groups are unlocked and the saved quote is shown by
        ' its code. CargarDatos is left True so that the next VerificarDatos reads the code list
        ' again and includes the new quote.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        AsignarDataBindsBuscar(CLng(TextBox1.Text))
        CargarDatos = True

        'imprimir el comprobante
        Dim respuesta As DialogResult

        ' The second button, No, is the default, so pressing Enter does not print.
        respuesta = MessageBox.Show("Está correcto el presupuesto cargado?",
        "VERIFIQUE DETALLE",
         MessageBoxButtons.YesNo,
         MessageBoxIcon.Information,
         MessageBoxDefaultButton.Button2)

        If respuesta = DialogResult.Yes Then
            ImprimirPresupuesto()
        Else
            MessageBox.Show("No se ha impreso el detalle.")
        End If

        ' Nuevo runs whether or not the quote was printed.
        Nuevo()
    End Sub

    ''' <summary>
    ''' sino is reset before the dialog opens, so closing it without typing leaves an empty answer.
    ''' The typed text is trimmed and upper-cased, so " si " becomes "SI".
    ''' </summary>
    Private Sub confirmarPresupuestoRemision()
        sino = ""
        Dim frmCartera As New frmMensajeSiNo
        frmCartera.TextBox19.Focus()
        frmCartera.Text = "Confirmación "
        frmCartera.Label35.Text = "DESEA REGISTRAR ESTE PRESUPUESTO PARA REMISION"
        frmCartera.Label1.Text = "DESEA CONTINUAR? "

        frmCartera.ShowDialog()
        sino = frmCartera.TextBox19.Text.Trim.ToUpper
        frmCartera.Dispose()
    End Sub

    Private Sub Cancelar()

        ' Cancelling is refused while any of the three detail entry boxes still holds an unapplied
        ' line.
        If TextBox9.Text <> "" Or TextBox10.Text <> "" Or TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            TextBox9.Focus()
        Else

            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
            ' No is preselected, so the default answer keeps the current work.
            msg.cmdNo.Select()
            msg.ShowDialog()
            ' On Yes, the detail rows and the header and detail fields are cleared. CargarDatos is
            ' set to True just before VerificarDatos so the code list is read again from the
            ' database.
            If msg.DialogResult = DialogResult.Yes Then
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
            msg.Dispose()

            ' Focus returns to the number box whether or not the user confirmed.
            TextBox4.Focus()
        End If

    End Sub

    Private Sub Eliminar()
        Dim codigo As String
        Dim codventa As Long


        ' The quote number and its linked sale code are both read from PRESUPUESTOVENTAS for the
        ' current code. A nonzero CODVENTAS means the quote was already applied to a sale, and
        ' deletion is refused.
        codigo = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")
        codventa = sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " ")

        If codventa <> 0 Then
            Mensaje("El presupuesto Nro. (" & codigo & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(TextBox1.Text) & " "))
            cmdNuevo.Focus()
            Exit Sub
        End If

        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            ' eliminar receives the quote code and SucCodigo. When it succeeds, the form is
            ' cleared and the code list is reloaded.
            If sentPresupuestoVenta.eliminar(CType(Val(TextBox1.Text), Long), SucCodigo) Then
                Mensaje("Presupuesto eliminado correctamente")
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El presupuesto no se ha eliminado")
            End If
        End If
        msg.Dispose()
        cmdNuevo.Focus()

    End Sub

#Region " Métodos de Desplazamiento "
    ''' <summary>
    ''' Each browse method resets EstadoDetalle to 0, reloads the list if it is flagged, moves the
    ''' "Table" position and then rebinds. The CurrencyManager clamps positions outside the list, so
    ''' Siguiente on the last record stays on it.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Position + 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Position - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last index. For example, 15 codes give position 14.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "Funciones de recorrido"

    ''' <summary>
    ''' The list is read only while CargarDatos is True, and the flag is then cleared. Repeated
    ''' browsing therefore reuses the same list until something sets the flag again.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(EmpCodigo, tipoPrecio, tipoventaneta)
            Me.AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Only TextBox1 is bound to the code list. Its current code is then used to fetch the full
    ''' quote into dsMoverPresupuestoVentas, to which the remaining controls are bound. Old bindings
    ''' are removed first because adding a second binding to the same property raises an exception.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codpresupuesto"))


        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' When the list is empty, TextBox1 is empty and Val gives 0, so the lookup uses code 0.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        Me.cb_remision.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))
        Me.Chk_Anticipo.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONANTICIPO"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CONSULTA"))

        ' The sale linked to the quote is looked up first, then that sale's voucher type. Label23
        ' then shows the type number followed by the sale number.
        Dim codventa = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox1.Text.Trim), EmpCodigo, True)
        Dim codcomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codventa, EmpCodigo, True)

        Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, EmpCodigo, True)
        Label23.Text = Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codventa, EmpCodigo, True)

        If dsMoverPresupuestoVentas.Tables(0).Rows.Count > 0 Then
            ' A nonzero lost-quote reason selects it in the combo. A zero reason clears the
            ' selection by setting SelectedIndex to -1.
            If dsMoverPresupuestoVentas.Tables(0).Rows(0)("CODMOTIVOPRESUPUESTOPERDIDO") <> 0 Then
                cbx_motivoPPerdido.SelectedValue = dsMoverPresupuestoVentas.Tables(0).Rows(0)("CODMOTIVOPRESUPUESTOPERDIDO")
            Else
                cbx_motivoPPerdido.SelectedValue = 0
                cbx_motivoPPerdido.SelectedIndex = -1
            End If
        End If

        'FORMATOS LOS TXTNEWMONEDA que son capturados por el DB
        LimpiarDatabinds()
        ' The bindings are removed after the values have arrived. The controls keep the loaded
        ' text but stop tracking the dataset, and TextoSQL then reformats each amount box from its
        ' database text.
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        'Consultar personal contable
        Dim TxtConsulta As New TxtMoneda.TxtMoneda
        ' The CONSULTA value in TextBox8.Tag is formatted to 2 decimals in a temporary box. When
        ' it is nonzero, it is shown in Label29 with the raw tag appended and is kept in
        ' CONSULTADESC.
        TxtConsulta.TxtMonedaDecimales = CStr(2)
        TxtConsulta.TextoSQL(CStr(TextBox8.Tag))
        If CDbl(TxtConsulta.Text) <> 0 Then
            Label29.Text = TxtConsulta.Text & "-" & TextBox8.Tag
            CONSULTADESC = TxtConsulta.Text
        End If
        CargarDetalle()


        'PREDETERMINADO
        If CDbl(TextBox13.Text) = 1 Then
            ' A MODALIDADPAGO of 1 selects RadioButton2. Any other value selects RadioButton1.
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If

        IvaPredeterminado()
    End Sub

#End Region

#End Region

End Class
End Namespace
