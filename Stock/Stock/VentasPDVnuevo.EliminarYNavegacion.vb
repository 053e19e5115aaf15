' Handles deleting the current sale and moving through the list of sales on this form. Eliminar
' runs a chain of lookups against dependent tables and only reaches the delete call when none of
' them finds the sale. The four move methods share dsRecorrer, which holds the list of sale codes,
' and the CargarDatos flag, which decides whether VerificarDatos reloads that list before the
' move. After each move, AsignarDataBinds reads the sale code from the current row and fetches its
' full record into dsMoverVentas. It then fills the header fields, the detail, the installments
' and the payment forms from it.
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

#Region "Declaraciones de Variables"

#End Region

#Region "Procedimiento Principal"

#Region "Eliminar"

    ''' <summary>
    ''' Deletes the sale whose code is in TextBox1, but only when the user's level is exactly 1. The
    ''' checks run in a fixed order and the first table that already references the sale shows its
    ''' message and stops. Val turns the text into a number, so "12abc" is checked as sale 12 and
    ''' non-numeric text as 0.
    ''' </summary>
    Private Sub Eliminar()
        If UsuNivel = 1 Then
            ' Maximo returns a value above zero when some row matches the concatenated WHERE
            ' clause, which here means payments have already been applied to this sale.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Else
                ' Next, an accounting entry that points at this sale blocks the delete.
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
                Else
                    ' A cash register entry for this sale also blocks the delete.
                    If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                    Else
                        ' A sale with CODCONVENTAS set has already been carried into the sales
                        ' book, so only rows where it is still NULL pass this check.
                        If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                        Else
                            ' Validar_Tabla receives the raw TextBox1 text and the company code,
                            ' unlike the Maximo checks above, which use Val.
                            If sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
                            Else
                                If sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                                    Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
                                Else
                                    ' ESTADO is read before the confirmation dialog is shown and
                                    ' is passed to the delete as resp.
                                    Dim resp As Long
                                    resp = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                                    Dim frm As New frmMensaje
                                    frm.lblMensaje.Text = "Desea eliminar el Comprobante"
                                    frm.ShowDialog()
                                    ' Only an explicit Yes proceeds. Any other dialog result skips
                                    ' the delete but still reaches the Dispose below.
                                    If frm.DialogResult = DialogResult.Yes Then
                                        ' The delete receives the sale code, the branch code from
                                        ' txtNumSucursal.Tag, both detail collections, the user
                                        ' and company, the header fields, the coded Tags of
                                        ' TextBox3, TextBox6 and TextBox2, the base values of the
                                        ' three currency boxes, the state read above and the date
                                        ' text.
                                        If sentVentas.eliminar(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, UsuCodigo, EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, resp, TextBox5.Text) Then
                                            Mensaje("Registro eliminado correctamente")
                                            limpiar()
                                            ' Setting CargarDatos forces VerificarDatos to rebuild
                                            ' dsRecorrer from the database, so navigation works on
                                            ' a freshly queried list after the delete.
                                            CargarDatos = True
                                            VerificarDatos()
                                            limpiarDetalle()
                                        Else
                                            Mensaje("El registro no se ha eliminado")
                                        End If
                                    End If
                                    ' The dialog is disposed on every path that showed it, whether
                                    ' or not the user confirmed.
                                    frm.Dispose()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' A user whose level is not 1, for example level 2, gets this error and leaves through
            ' Exit Sub, so the focus move at the end is skipped.
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        ' Every path that passed the permission check, including the blocked ones, ends with focus
        ' on the New button.
        cmdNuevo.Focus()
    End Sub
#End Region

#Region "Mover Puntero"

    ''' <summary>
    ''' Resets EstadoDetalle and refreshes the list before setting the position, so the move applies
    ''' to the current dsRecorrer rather than to one VerificarDatos is about to replace.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' The binding manager for a DataSet table keeps Position between 0 and Count - 1, so calling
    ''' this on the last row leaves the form on that same row and simply reloads it.
    ''' </summary>
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Dim bm As BindingManagerBase
        bm = Me.BindingContext(dsRecorrer, "Table")
        bm.Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Position is clamped at 0 as well, so on the first row this reloads that row instead of
    ''' failing.
    ''' </summary>
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Dim bm As BindingManagerBase
        bm = Me.BindingContext(dsRecorrer, "Table")
        bm.Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Count - 1 is the last row index: with 25 sales the position becomes 24.
    ''' </summary>
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Reloads the navigation list only when CargarDatos is True and then clears the flag, so later
    ''' moves reuse the same list until something sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            ' SucCodigoPertenece holds the literal text "NULL" when the user is not tied to a
            ' branch. In that case the list covers the whole company; otherwise it is limited to
            ' that branch and the branch box is locked.
            If SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, tipoprecio, SucCodigoPertenece, "N")
                txtNumSucursal.ReadOnly = True
            End If
            ' The form is refreshed from the new list at once. Callers then bind again after
            ' changing the position, so a reload results in two passes through AsignarDataBinds.
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Performs the same load sequence as AsignarDataBinds, except that it neither binds
    ''' DESCUENTOPERMISO into TextBox17 nor enables or disables TxtMoneda29 from it.
    ''' </summary>
    Private Sub AsignarDataBinds_ANTES(ByVal dslocal As DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        ' The previous record's DataSet is disposed and emptied before being replaced by the
        ' record of the code now shown in TextBox1.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()

        DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))


        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))

        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The currency boxes are passed their current Text through TextoSQL after the binding
        ' helpers have run again. TxtMoneda9 and TxtMoneda12 are included even though no column is
        ' bound to them here.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()

        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If RadioButton1.Checked = True Then

            Dim codmovi As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            If codmovi > 0 Then
                'Carga datos del pie de la ventana
                limpiarFormaCobro()
                CargarFormaDeCobro(codmovi)
            Else
                limpiarFormaCobro()
            End If
        End If
        IvaPredeterminado()
        saldocliente()
    End Sub


    ''' <summary>
    ''' Loads the sale at the current position of dslocal into the whole form. The order matters,
    ''' because every later query depends on the sale code that the first binding puts into
    ''' TextBox1.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Binding TextBox1 to the current row of dslocal pushes its codventa into the box right
        ' away. For example, a row with codventa 1520 makes the next line fetch sale 1520 for
        ' EmpCodigo.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' DecimalMoneda runs only after the currency fields have been bound, and DecimalCotizacion
        ' follows it before the remaining fields are bound.
        DecimalMoneda()

        DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))


        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))

        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        ' DESCUENTOPERMISO decides whether TxtMoneda29 can be edited.
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCUENTOPERMISO"))

        ' Only the exact text "1" enables it; "0", an empty value or anything else leaves
        ' TxtMoneda29 disabled.
        If TextBox17.Text = "1" Then
            TxtMoneda29.Enabled = True
        Else
            TxtMoneda29.Enabled = False
        End If

        ' The binding helpers run again here, and TextoSQL is then applied to the text the boxes
        ' hold at this point.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The detail lines are loaded after the header so that they use the sale code and values
        ' already placed in the controls.
        CargarDetalle()

        ' cuentacuota must be reset before CargaFacturaCobrar, because the radio buttons are
        ' chosen from the value it has afterwards. Any count above zero selects RadioButton2, and
        ' zero selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' Payment forms are looked up only when RadioButton1 is selected. The cash entry for this
        ' sale supplies the CODINGRESO that keys them.
        If RadioButton1.Checked = True Then

            Dim codmovi As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            ' A code above zero loads that income's payment forms into the footer tables;
            ' otherwise the footer tables are only emptied.
            If codmovi > 0 Then
                'Carga datos del pie de la ventana
                limpiarFormaCobro()
                CargarFormaDeCobro(codmovi)
            Else
                limpiarFormaCobro()
            End If
        End If
        IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the four payment tables with MakeTableFormaCobro, MakeTableCheque, MakeTableTarjeta
    ''' and MakeTableNotaCredito, then replaces each table with the rows for this income code. For
    ''' example, "345" is passed to every query as 345 after Val.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)

        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()

        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentVentas.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(Codingreso))

    End Sub

    ''' <summary>
    ''' Empties the rows of the four payment tables without replacing the table objects. The tables
    ''' must already exist, since calling Rows on a table that is Nothing would throw.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub

#End Region

#End Region


End Class
End Namespace
