' Drives a remission (delivery note) screen: it deletes a remission after checking its electronic
' state and any applied sale or transfer, steps through a list of remissions, loads one
' remission's header into the form's controls and loads its lines into the detEntrega grid. Each
' navigation call goes to VerificarDatos, which reloads dsRecorrer only while CargarDatos is set,
' then moves the BindingContext position of dsRecorrer's Table and rebinds. Rebinding reads the
' code from TextBox1, fetches the header into dsMoverVentas and then loads the detail. Shared
' fields link the steps: Eliminar sets venta or transf and, after a delete, CargarDatos, and
' several header and detail queries pass venta on. The two detail loaders here reuse the entry
' controls as a staging row for each line, and verificastock depends on StockNegativo, which
' CargarVentasConfig loads.
Imports Funcion.FuncionSql
Imports MetroFramework
Imports FacturacionElectronica

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Deletes the loaded remission and its delivery history only when three checks pass: the
    ''' electronic state is not APROBADO, the user confirms, and REMISION has no CODVENTA or
    ''' CODTRANSFERENCIA above 0 for TextBox29.Tag. The delete itself gets the code in TextBox4.Tag,
    ''' the detEntrega table, the branch in TextBox17.Tag, the venta flag, the company,
    ''' TextBox29.Tag and the remission's ESTADO.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()

        Dim Registro As Integer
        Dim RegistroTransf As Integer
        Dim Aplica As Long
        ' Both lookups use the comprobante code in TextBox3.Tag, turned into a whole number by Val
        ' and CLng, so a numeric literal is appended. Each returns that code only when some VENTAS
        ' or TRANFERENCIA row uses it.
        Registro = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS V WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & CLng(Val(TextBox3.Tag)))
        RegistroTransf = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA T WHERE T.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & CLng(Val(TextBox3.Tag)))
        ' Sales are checked first, so a code used by both tables sets only venta. When neither
        ' query finds the code, venta and transf keep whatever values they already held.
        If Registro > 0 Then
            venta = 1
        ElseIf RegistroTransf > 0 Then
            transf = 1
        End If

        Dim retorno As New frmMensaje
        Dim estado_aprobado As String
        ' A missing SET state reads as Pendiente, so the note counts as not approved and the
        ' delete is offered.
        estado_aprobado = UCase(FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False)))
        ' The state was upper-cased before this test, so any casing of the word counts as
        ' approved.
        If estado_aprobado = "APROBADO" Then
            retorno.lblMensaje.Text = "La Remision que esta deseando eliminar se encuentra con estado APROBADO en la SET" + vbNewLine +
            " No se puede eliminar"
            retorno.ShowDialog()
            retorno.Dispose()
        Else
            retorno.lblMensaje.Text = "¿Desea eliminar las entregas de este comprobante,se borrará todo el historial?"
            retorno.ShowDialog()

            If retorno.DialogResult = DialogResult.Yes Then
                ' Maximo reads the REMISION row for TextBox29.Tag. A value above 0 in either
                ' CODVENTA or CODTRANSFERENCIA means a sale or transfer is already applied, and
                ' the delete is refused.
                If sentFuncion.Maximo("CODVENTA", "REMISION WHERE CODREMISION = " & CLng(Val(TextBox29.Tag)) & " ") > 0 Or sentFuncion.Maximo("CODTRANSFERENCIA", "REMISION WHERE CODREMISION = " & CLng(Val(TextBox29.Tag)) & " ") > 0 Then
                    Call Mensaje("Esta REMISION  no se puede eliminar porque ya tiene una operacion (VENTA / TRANSFENRENCIA) aplicada")
                    cmdNuevo.Focus()
                Else
                    ' The remission's ESTADO is read just before the delete and passed to it as
                    ' Aplica.
                    Aplica = sentFuncion.Maximo("ESTADO", "REMISION WHERE CODREMISION = " & CLng(Val(TextBox29.Tag)) & " ")
                    If sentEntregaMercaderiaManualDE.Eliminar(Val(TextBox4.Tag), detEntrega, TextBox17.Tag, venta, Principal.EmpCodigo, TextBox29.Tag, Aplica) Then
                        Call Mensaje("Registro eliminado correctamente")
                        limpiar()
                        ' Setting CargarDatos makes the next VerificarDatos call fetch dsRecorrer
                        ' again instead of reusing the cached rows.
                        CargarDatos = True
                        limpiarDetalle()
                        EntregaTotal()
                    Else
                        RadioButton1.Checked = False
                        Call Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End If
            ' The confirmation form is disposed on either answer. The APROBADO branch disposes its
            ' own form above.
            retorno.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, lets VerificarDatos reload the list if flagged,
    ''' moves the CurrencyManager that BindingContext keeps for dsRecorrer's Table and rebinds, so
    ''' TextBox1 picks up the CODREMISION of the new position.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager keeps Position inside the row range, so Siguiente on the last row and
        ' Anterior on the first leave the position where it was.
        Me.BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count comes from the same manager as Position, so this lands on the last row of
        ' dsRecorrer.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Reloads dsRecorrer only when CargarDatos is set, filtered by company and by the comprobante
    ''' code currently in TextBox35.Tag. It then clears the flag so later moves reuse the same rows.
    ''' Because a new DataSet object is assigned, BindingContext gives it a fresh manager starting
    ''' at the first row, which the caller then moves.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            dsRecorrer = sentEntregaMercaderiaManualDE.DsRecorrerCodigo_Remision(Principal.EmpCodigo, TextBox35.Tag)
            AsignarDataBinds15062023(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the header for the row that dslocal's Table manager points at. TextBox1 is bound to
    ''' that row's CODREMISION, and its text becomes the key that fetches the full header into
    ''' dsMoverVentas. LimpiarDatabinds and LimpiarDatabindsMoneda run before any binding is added,
    ''' since WinForms throws when the same control property is bound twice.
    ''' </summary>
    Private Sub AsignarDataBinds15062023(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODREMISION"))

        ' Empty text means there is no current row, for example when the list is empty. In that
        ' case dsMoverVentas is only emptied and no detail is loaded.
        If TextBox1.Text.Trim = "" Then
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            LimpiarDatabinds()
        Else
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            ' The header comes from a second query keyed by remission code and company. Controls
            ' bound to its Table show its first row.
            dsMoverVentas = sentEntregaMercaderiaManualDE.DsRecorrerDescripcion_Remision(TextBox1.Text.Trim, Principal.EmpCodigo)
            TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
            TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
            TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
            Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
            TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
            TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
            TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
            TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
            TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
            Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))
            txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
            TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
            TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
            Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
            ' A throwaway label carries the ELECTRONICO flag. It is parented to the form so its
            ' binding gets a BindingContext and fills Tag. The state line is then shown only when
            ' Tag equals 1, and the label is disposed.
            With New Label
                .Enabled = True
                .Parent = Me
                .Visible = True
                .DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ELECTRONICO"))
                lblDatoComprobanteDE.Visible = .Tag = 1
                ' The state text is fetched for every remission, whether or not the line ends up
                ' visible.
                lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " + Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), NotaRemisionDE.getDatosTabla(False))
                .Dispose()
            End With


            CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))
            ' LimpiarDatabinds runs after every field has been bound and before CargarDetalle
            ' loads the lines.
            LimpiarDatabinds()
            CargarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Fills the same header fields as AsignarDataBinds15062023, but fetches them with
    ''' DsRecorrerDescripcion2 using the code in TextBox1 and the venta flag, and shows no
    ''' electronic-state line. TextBox1 must already hold the code when this is called.
    ''' </summary>
    Private Sub CargarDatosComprobante(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentEntregaMercaderiaManualDE.DsRecorrerDescripcion2(Val(TextBox1.Text.Trim), Principal.EmpCodigo, venta)
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
        Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))
        txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))
        LimpiarDatabinds()
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Transfer variant. The destination branch goes into the client controls TextBox2 and Label19,
    ''' the comprobante into TextBox3 and Label20, and the transfer number, date and code into
    ''' TextBox4 and TextBox5. TextBox3.Tag and TextBox4.Tag are the values Eliminar later reads.
    ''' </summary>
    Private Sub CargarDatosComprobantetranf(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentEntregaMercaderiaManualDE.DsRecorrerDescripcionTransferencia(Val(TextBox1.Text.Trim), Principal.EmpCodigo, venta)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALDESTINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSALDESTINO"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALDESTINO"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTRANSFERENCIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATRANSFERENCIA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTRANSFERENCIA"))
        ' DecimalMoneda runs between the transfer fields and the origin branch. The origin branch
        ' then fills TextBox17, the control the sale loaders use for the selling branch.
        DecimalMoneda()
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALORIGEN"))
        LimpiarDatabinds()
        ' The lines come from the transfer detail loader below rather than from CargarDetalle.
        CargarDetalleComprobanteTransf()
    End Sub
    ''' <summary>
    ''' Loads the header for the code in parametro_busqueda by writing it into TextBox1 first. The
    ''' assignment to valor reads TextBox1 as a number, and empty text reads as 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        Dim valor As Integer
        valor = Val(TextBox1.Text)
        ' The code is written into TextBox1 before the query, so the same text is both the lookup
        ' key and the code later passed to GetEstadoComprobante.
        TextBox1.Text = parametro_busqueda
        dsMoverVentas = sentEntregaMercaderiaManualDE.DsRecorrerDescripcion_Remision(TextBox1.Text.Trim, Principal.EmpCodigo)
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
        Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))
        txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        With New Label
            .Enabled = True
            .Parent = Me
            .Visible = True
            .DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ELECTRONICO"))
            lblDatoComprobanteDE.Visible = .Tag = 1
            lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " + Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), NotaRemisionDE.getDatosTabla(False))
            .Dispose()
        End With
        CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))
        LimpiarDatabinds()
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Warns when the quantity in TxtMoneda3 exceeds the stock that branch TextBox17.Tag holds of
    ''' product TextBox9.Tag. This happens only for products whose ACTUALIZARSTOCK equals 1 and only
    ''' while StockNegativo is 0. Example: cantidad 5 and valor 8 with StockNegativo 0 gives a
    ''' warning, while StockNegativo 1 or ACTUALIZARSTOCK 0 gives none. A reader with no rows
    ''' performs no check.
    ''' </summary>
    Public Sub verificastock()
        ' An empty quantity becomes 0 so that converting it to Decimal for valor does not throw.
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        Dim cantidad As Decimal
        Dim stock2 As Decimal
        Dim valor As Decimal = TxtMoneda3.Text
        dr3 = sentEntregaMercaderiaManualDE.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)
        Dim actualizaStock As Long
        actualizaStock = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        ' Every row the branch stock reader returns is tested, so several rows can raise several
        ' warnings.
        While dr3.Read()
            cantidad = dr3.Item("cantidad")
            If actualizaStock = 1 Then
                If valor > cantidad And StockNegativo = 0 Then
                    men = " " + TextBox9.Text + "  Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                    ' agregarNuevoDetalle runs and focus returns to TextBox9 before the message
                    ' box appears.
                    Call agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, vbCritical, "Remision")
                End If
            End If
        End While
        dr3.Close()

    End Sub
    ''' <summary>
    ''' Loads ControlLimite and StockNegativo for the company, and when the reader has several rows
    ''' the last one wins. Any error is swallowed and leaves both fields at their previous values,
    ''' which verificastock then uses as they are.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentEntregaMercaderiaManualDE.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                Do While dr.Read()
                    ControlLimite = dr!ControlLimite
                    StockNegativo = dr!StockNegativo

                Loop
            Catch
            Finally
                ' Closes the reader even when reading a column fails. The outer Catch only covers
                ' a failure of the configuration query itself.
                dr.Close()
            End Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the delivery detail from the sale lines of the code in TextBox1, using the venta
    ''' flag. The entry controls act as a staging row: each reader row is written into them,
    ''' MakeDataSet(0) is called while they hold it, and limpiarDetalle empties them for the next
    ''' row.
    ''' </summary>
    Public Sub CargarDetalleComprobante()
        Dim codigo_producto As String
        Dim flete_cotizacion As Decimal
        Dim xImporteVenta As Decimal
        Dim xCantiVenta As Decimal
        Dim xCantiEntre As Decimal
        limpiarDetalle()
        ' A new DataSet and the two tables from MakeTable and MakeTableDetVenta are prepared
        ' before the reader loop starts.
        myDataSet = New DataSet
        dr = sentEntregaMercaderiaManualDE.drDetalleVentas2(Val(TextBox1.Text), venta)
        MakeTable()
        MakeTableDetVenta()
        Try
            While dr.Read
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                ' The product code is looked up again in PRODUCTOS by barcode and company, and
                ' then passed to Entrega_Ventas.
                codigo_producto = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

                ' TxtMoneda3 takes the sold quantity and TxtMoneda2 the delivered one. TxtMoneda4
                ' takes the result of Entrega_Ventas for this product and code, and TxtMoneda13 is
                ' set to 0.
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                TxtMoneda4.Text = sentEntregaMercaderiaManualDE.Entrega_Ventas(codigo_producto, TextBox1.Text, venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim cantidaddevolve As New Decimal(CDbl(TxtMoneda3.Text) - CDbl(TxtMoneda2.Text))
                Call MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid styles applied even when a row fails. After that,
            ' binding or positioning errors are only shown in a message box and do not propagate.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                MakeDataStyle()
                dgDetalle.DataSource = detEntrega
                ' Count - 1 selects the newest row. With no rows the index is -1.
                dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1
            Catch e As Exception
                MsgBox(e.ToString)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same staging-row loop as CargarDetalleComprobante, but reads from the transfer
    ''' lines and Entrega_Transferenciaas, and TxtMoneda3 takes CANTIDADTRANFERENCIA instead of the
    ''' sold quantity.
    ''' </summary>
    Public Sub CargarDetalleComprobanteTransf()
        Dim codigo_producto As String
        Dim flete_cotizacion As Decimal
        Dim xImporteVenta As Decimal
        Dim xCantiVenta As Decimal
        Dim xCantiEntre As Decimal
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderiaManualDE.drDetalleTransferencias2(Val(TextBox1.Text), venta)
        MakeTable()
        MakeTableDetVenta()
        Try
            While dr.Read
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                codigo_producto = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

                TxtMoneda3.Text = dr.Item("CANTIDADTRANFERENCIA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                TxtMoneda4.Text = sentEntregaMercaderiaManualDE.Entrega_Transferenciaas(codigo_producto, TextBox1.Text, venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim cantidaddevolve As New Decimal(CDbl(TxtMoneda3.Text) - CDbl(TxtMoneda2.Text))
                Call MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                MakeDataStyle()
                dgDetalle.DataSource = detEntrega
                dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1
            Catch e As Exception
                MsgBox(e.ToString)
            End Try
        End Try
    End Sub
End Class
End Namespace
