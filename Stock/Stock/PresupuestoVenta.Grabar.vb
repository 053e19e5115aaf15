' Handles the saving, modifying, voiding, deleting and cancelling of a sales quote on this form,
' and moves between stored quotes. Grabar checks the header fields and the detail table, then
' inserts or modifies through sentPresupuestoVenta depending on the cmdGrabar caption, which
' Modificar switches to "&GrabarMod.". After a successful save it prints the quote and starts a
' new one. CargarDatos is shared state: each action that changes stored quotes sets it, so the
' next VerificarDatos reloads the list of quote codes. Navigation moves the position in dsRecorrer
' and then calls AsignarDataBinds, which loads the full quote for the code shown in TextBox1.
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports SentPresupuestoVenta.PresupuestoVenta
Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object behind every stored change here (insertar, Modificar, anular, eliminar)
    ''' and behind both navigation queries.
    ''' </summary>
    Dim sentPresupuestoVenta As SentPresupuestoVenta.PresupuestoVenta

    ''' <summary>
    ''' Handed with the detail table to insertar and anular.
    ''' </summary>
    Dim detCobranza As DataTable

    ''' <summary>
    ''' When True, the next VerificarDatos reloads dsRecorrer and resets the flag. It is set after a
    ''' void, save, cancel or delete.
    ''' </summary>
    Dim CargarDatos As Boolean

    ''' <summary>
    ''' List of quote codes for the company and tipoPrecio. The position of its "Table" in the
    ''' BindingContext is the current record for navigation.
    ''' </summary>
    Dim dsRecorrer As DataSet
    ''' <summary>
    ''' Header row of the single quote being shown, re-queried by code on every move.
    ''' </summary>
    Dim dsMoverPresupuestoVentas As DataSet
    ''' <summary>
    ''' Filters the navigation list and is stored with each new quote by insertar.
    ''' </summary>
    Dim tipoPrecio As Integer

    ''' <summary>
    ''' Quote number the database actually stored for a newly inserted quote.
    ''' </summary>
    Dim numero As String

    ''' <summary>
    ''' TextBox1 holds the internal quote code (CODPRESUPUESTO). TextBox4 holds the visible quote
    ''' number (NUMPRESUPUESTO).
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda

#Region " ****************************************** Metodo que modifica Un Presupuesto de Venta ****************************************** "
    ''' <summary>
    ''' Only switches the form into edit mode; nothing is stored until Grabar sees the
    ''' "&amp;GrabarMod." caption. A quote whose CODVENTAS is non-zero is refused. For example, if
    ''' it is 230, the message names sale 230.
    ''' </summary>
    Private Sub Modificar()

        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") <> 0 Then
            Mensaje("Este presupuesto no se puede modificar porque se encuentra aplicada a la venta Nro. " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") & " !!")
            Exit Sub
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Realmente desea Modificar este presupuesto ??"
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                CargarPresupuestoConfig()
                limpiarDetalle()

                ' A ModificaPrecio of 0 locks TxtMoneda4; any other value lets the user edit it.
                If ModificaPrecio = 0 Then
                    Me.TxtMoneda4.ReadOnly = True
                Else
                    Me.TxtMoneda4.ReadOnly = False
                End If

                IvaPredeterminado()

                ' TxtMoneda17 is bound to PORCENTAJEDESCUENTO, so the discount percentage is
                ' editable only when CALCDESC is 1.
                If Principal.CALCDESC = 1 Then
                    TxtMoneda17.ReadOnly = False
                Else
                    TxtMoneda17.ReadOnly = True
                End If

                ' Disabling the groups and buttons keeps the user in the edit until Grabar or
                ' Cancelar re-enables them.
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
                DeshabilitarBotones()
                ' This exact caption is the mode flag that Grabar compares against, so any change
                ' to it must be made in both places.
                cmdGrabar.Text = "&GrabarMod."
            End If

            msg.Dispose()
        End If
    End Sub
#End Region

#Region " ****************************************** Metodo que anula un Presupuesto de Venta ****************************************** "
    Private Sub Anular()
        ' With no code in TextBox1 there is no quote to void, so nothing happens.
        If Me.TextBox1.Text.Length > 0 Then
            Dim codPresupuestoVentas As Long = Me.TextBox1.Text

            ' Voiding is refused when FACTURAAFECTADA has a row for the sale this quote is applied to.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & codPresupuestoVentas & " ") & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Sub
            End If

            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea anular el Comprobante"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' On success, CargarDatos makes the next navigation reload the code list. The grid
                ' is then re-styled and rebound to the detPresupuestoVentas table of myDataSet.
                If sentPresupuestoVenta.anular(Me.TextBox1.Text, Principal.SucCodigo, detPresupuestoVentas, detCobranza) = True Then
                    Mensaje("Comprobante anulado correctamente")
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    MakeDataStyle()
                    Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            msg.Dispose()
        End If

    End Sub
#End Region


#Region " ****************************************** Metodo que graba datos generales de un Presupuesto de Venta ****************************************** "

    ''' <summary>
    ''' Validates in a fixed order. The first failure shows a message, focuses the offending box and
    ''' exits without touching the database. A Tag of 0 means no code was picked for that lookup.
    ''' </summary>
    Private Sub Grabar()
        If Me.TextBox17.Text = "" Then
            Mensaje("Ingrese una Sucursal por favor...")
            Me.TextBox17.Focus()
            Exit Sub
        End If

        If Me.TextBox2.Tag = 0 Or Me.TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente por favor...")
            Me.TextBox2.Focus()
            Exit Sub
        End If

        If Me.TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda por favor...")
            Me.TextBox6.Focus()
            Exit Sub
        End If

        If Me.TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        ' Val reads only a leading number, so text such as "abc" yields 0 and is rejected just
        ' like an explicit zero.
        If Val(Me.TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        If Me.TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion por favor...")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If

        If Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If

        ' An empty detail table is rejected even when the header is complete.
        If detPresupuestoVentas.Rows.Count = 0 Then
            Mensaje("El presupuesto número " & Me.TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' Pending text in TextBox9 blocks the save until the detail has been updated, as the
        ' message says.
        If Me.TextBox9.Text <> "" Then
            Mensaje("No puede guardar este presupuesto sin antes actualizar el detalle")
            Me.TextBox9.Focus()
            Exit Sub
        End If

        ' Insert mode. Amounts go in through TxtMonedaBase, but TxtMoneda8 and TxtMoneda11
        ' (gravada and IVA totals) go in through their Tag. The returned code lands in TextBox1,
        ' and 0 signals failure.
        If Me.cmdGrabar.Text = "&Grabar" Then
            Me.TextBox1.Text = sentPresupuestoVenta.insertar(Me.TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, Me.TextBox17.Tag, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, Me.TextBox5.Text, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Text, Me.TextBox11.Text, Me.tipoPrecio, detPresupuestoVentas, detCobranza, Me.TextBox13.Text, Principal.IpMaquina)

            If Me.TextBox1.Text = 0 Then
                Mensaje("El presupuesto no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                ' The stored number can differ from the one typed. For example, if 105 was typed
                ' but 106 was stored, the user is told "PRESUPUESTO GRABADO CON NUMERO: 106".
                numero = sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Me.TextBox1.Text, Principal.EmpCodigo)
                If numero <> Me.TextBox4.Text Then
                    Mensaje("PRESUPUESTO GRABADO CON NUMERO: " & numero)
                Else
                    Mensaje("Presupuesto grabado correctamente")
                End If

            End If

        End If
        ' Separate If rather than ElseIf. After an insert the caption is still "&Grabar", so only
        ' one branch runs. Modify sends no currency, quotes, user, branch, tipoPrecio or
        ' detCobranza, so those values stay as first stored.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            If sentPresupuestoVenta.Modificar(Me.TextBox1.Text, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, Me.TextBox5.Text, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Text, Me.TextBox11.Text, detPresupuestoVentas, Me.TextBox13.Text) = False Then
                Mensaje("El presupuesto no se ha podido modificar, vuelva a intentarlo !!")
                Exit Sub
            Else
                Mensaje("Presupuesto Modificado correctamente")
            End If
        End If

        ' Reached after a successful insert or modify, or when the caption matches neither mode.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        Me.HabilitarBotones()
        cmdNuevo.Focus()

        ' Setting the flag before Nuevo makes the next navigation include the quote just saved.
        CargarDatos = True

        ImprimirPresupuesto()

        Call Nuevo()

    End Sub
#End Region

#Region " ****************************************** Metodo que cancela la carga de un Presupuesto ****************************************** "
    Private Sub Cancelar()
        ' Pending text in any of the three detail entry boxes blocks the cancel, matching the rule
        ' in Grabar.
        If Me.TextBox9.Text <> "" Or Me.TextBox10.Text <> "" Or Me.TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            Me.TextBox9.Focus()
            Exit Sub
        End If
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' Selecting cmdNo gives the No button focus when the dialog opens.
        msg.cmdNo.Select()
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The detail rows are emptied first. Then, because CargarDatos is True, VerificarDatos
            ' reloads the code list and binds the current record again.
            detPresupuestoVentas.Clear()
            limpiar()
            limpiarDetalle()
            Me.GroupBox2.Enabled = True
            Me.GroupBox7.Enabled = True
            Me.HabilitarBotones()

            CargarDatos = True

            VerificarDatos()
            Me.cmdNuevo.Focus()

        End If
        msg.Dispose()
    End Sub
#End Region

#Region " ****************************************** Metodo que elimina Un Presupuesto de Venta ****************************************** "
    Private Sub Eliminar()
        Dim num As String
        ' The number is read first only for the refusal message.
        num = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text()) & " ")

        ' Same rule as Modificar: a quote linked to a sale (non-zero CODVENTAS) cannot be deleted.
        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text()) & " ") <> 0 Then
            Mensaje("El presupuesto Nro. (" & num & ") no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text()) & " "))
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentPresupuestoVenta.eliminar(Val(Me.TextBox1.Text()), Principal.SucCodigo) = True Then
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
        End If
        ' Focus returns to cmdNuevo whether the delete succeeded, failed or was refused.
        Me.cmdNuevo.Focus()
    End Sub
#End Region


#Region " Move "
    ''' <summary>
    ''' Each move resets EstadoDetalle, reloads the list if CargarDatos asks for it, sets the
    ''' position and then reloads the header and detail for the new code.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        With Me.BindingContext.Item(dsRecorrer, "Table")
            ' The CurrencyManager keeps Position within 0..Count-1. At the last record Siguiente
            ' therefore stays put, and the same quote is reloaded.
            .Position += 1
        End With
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        With Me.BindingContext.Item(dsRecorrer, "Table")
            .Position -= 1
        End With
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 selects the last row. With 12 codes the position becomes 11.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            ' The old set is cleared before being replaced by a fresh query that uses the current
            ' tipoPrecio.
            dsRecorrer.Clear()
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(Principal.EmpCodigo, Me.tipoPrecio)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binding TextBox1 first makes its Text the code at the current position. That code keys the
    ''' DsRecorrerDescripcion query, and every other field is bound to the result.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Me.TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        ' The previous header set is disposed and cleared before the field is pointed at the new
        ' query result.
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), Principal.EmpCodigo)

        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))

        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        ' Called after the currency fields are bound and before the cotizacion and total amounts
        ' are bound.
        DecimalMoneda()
        DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))

        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))

        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))

        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))

        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        ' After the bound values are in place, the clearing helpers run, and each currency box is
        ' then fed its own current text through TextoSQL.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        ' TxtMoneda9 and TxtMoneda12 are not bound here but still go through TextoSQL with
        ' whatever text they hold.
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)

        CargarDetalle()

        ' A MODALIDADPAGO of 1 checks RadioButton2. Any other value, including an empty one,
        ' checks RadioButton1.
        If Val(Me.TextBox13.Text.Trim) = 1 Then
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = True
        Else
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
        End If

        IvaPredeterminado()

    End Sub

    ''' <summary>
    ''' Same loading as AsignarDataBinds, but without the initial clearing calls and without binding
    ''' TextBox1. The quote loaded is the one whose code is in TextBox1 at call time.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), Principal.EmpCodigo)

        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))

        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))

        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))

        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))

        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))

        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        ' The detail is loaded only after the header fields hold their values, as in
        ' AsignarDataBinds.
        CargarDetalle()

        If Val(Me.TextBox13.Text.Trim) = 1 Then
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = True
        Else
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
        End If

        IvaPredeterminado()

    End Sub
#End Region

End Class
End Namespace
