' Cancels, deletes, searches and steps through retail sales on this form. Navigation and reload
' work over dtCodigo, a table of sale codes that VerificarDatos refills only when the CargarDatos
' flag is set. Each navigation method first calls VerificarDatos, then moves the BindingContext
' position, then calls AsignarDataBinds to load the full sale for the code at that position.
' Cancelar and Eliminar set CargarDatos to True so the next VerificarDatos call rebuilds the code
' list. Eliminar runs a chain of database checks that each stop the deletion before the user is
' asked to confirm.
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "<< INICIALIZACION DE VARIABLES >>"


#End Region
#Region "<<FUNCIONES DE BOTONES DE DESPLAZAMIENTO,ELIMINAR,BUSCAR,NUEVO Y CANCELAR>>"
    ''' <summary>
    ''' Asks for confirmation first and returns focus to TextBox9 on No. If the sale already has
    ''' detail rows, a supervisor must also approve through AccesoSupervisor, and a False Tag leaves
    ''' the form untouched.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
            Dim acceso As New AccesoSupervisor
            If detVentas.Rows.Count > 0 Then
                ' Principal.Texto is set to the action name before the supervisor dialog opens.
                Principal.Texto = ""
                Principal.Texto = "Cancelar Venta "
                acceso.ShowDialog()
                If acceso.Tag = False Then
                    Exit Sub
                End If
            End If
            Principal.Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Setting the flag makes the VerificarDatos call below, or the next navigation, reload
            ' the code list from the database.
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            Principal.ModuloCodigo = "Ventas"
            ' Runs after HabilitarBotones, so the user's module permissions decide the final state
            ' of the navigation, delete, search and new buttons.
            Principal.funcion.Otorgarpermisos_ventas(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", _
                                      "SISTEMAS", "MODULOUSUARIO" _
                                      , cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, Principal.EmpCodigo)
            ' The caption "&Grabar Mod." means a detail line is being edited. In that case only
            ' line-edit mode ends: Linea and EstadoDetalle reset and the grid row is deselected,
            ' while the sale header stays. Otherwise the whole form is cleared and reloaded.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                ' Any error from deselecting the grid row is ignored, so the cancel still
                ' completes.
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try
            Else
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If

        Else
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless TextBox1 holds a sale code. Each check below shows a message and exits,
    ''' so the confirmation and the delete call run only when every check passes.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length <> 0 Then
            Dim boolEstadoVenta As Integer
            ' Style 103 returns the sale date as dd/mm/yyyy text, or an empty string when the date
            ' is null. ControlFechaCierre rejects dates before the current closing date.
            Dim fecha As Object = Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), Principal.EmpCodigo)
            If Principal.ControlFechaCierre(fecha) = False Then
                Principal.Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
                Exit Sub
            End If
            ' ESTADO 1 marks an annulled sale. It only produces a warning and does not stop the
            ' deletion, and the value is passed on to sentVentas.Eliminar.
            boolEstadoVenta = Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), Principal.EmpCodigo)
            If boolEstadoVenta = 1 Then
                Principal.Mensaje("Esta factura está anulada", WinPopup1)
            End If

            ' Maximo returns the highest CODVENTA among matching rows, so any result above zero
            ' means at least one row references the sale. For example, a collection row for sale
            ' 120 makes Maximo return 120 when sale 120 is open, and the deletion stops.
            If Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
                Exit Sub
            End If
            If Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
                Exit Sub
            End If
            If Principal.funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
                Exit Sub
            End If
            If Principal.funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Principal.Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", WinPopup1)
                Exit Sub
            End If

            ' A non-null CODCONVENTAS on the sale row means it has already been recorded in the
            ' sales book.
            If Principal.funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Principal.Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
                Exit Sub
            End If
            ' Every gift-card row's CODDEBITO is looked up in MOVIASIENTOMOVI, and a nonzero
            ' result means that debit is already in accounting.
            If dtTDJRegalo.Rows.Count > 0 Then
                For filas As Integer = 0 To dtTDJRegalo.Rows.Count - 1
                    Dim CodDebito As Long = dtTDJRegalo.Rows(filas)("CODDEBITO")
                    If sentFuncion.Validar_Tabla("CODDEBITO", "MOVIASIENTOMOVI", "CODDEBITO", CodDebito & "'---", Principal.EmpCodigo) <> 0 Then
                        Principal.Mensaje("Este movimiento ya fue integrado a la Contabilidad!", WinPopup1)
                        Exit Sub
                    End If
                Next
            End If
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                ' Deletion is delegated with the sale code, the header values held in the
                ' controls, the detail, collection and gift-card tables, the user, and the ESTADO
                ' read earlier.
                If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, _
                            detVentas, detCobranza, Principal.EmpCodigo, TextBox6.Tag, _
                            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, Principal.UsuCodigo, Fecha1.FechaCadena, _
                            TxtMoneda12.TxtMonedaBase, TextBox2.Tag, boolEstadoVenta, dtTDJRegalo) Then
                    Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                    ' After a successful delete the form is cleared and the code list is reloaded,
                    ' so the deleted code no longer appears in navigation.
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            cmdNuevo.Focus()
        End If

    End Sub
    ''' <summary>
    ''' VerificarDatos runs before the move, so the position is applied to a loaded code list.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The binding manager keeps Position inside the list, so moving past the last or before
        ' the first code leaves the current record in place.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the index of the last code in dtCodigo.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub Buscar()
        Dim Sucursal As Long
        Sucursal = Principal.funcion.Validar_Tabla_Sin_Empresa("CODSUCURSAL", "SUCURSAL", " TIPO <= 2 AND NUMSUCURSAL", Principal.codSucursalMinorista)
        ' The search covers sales joined with their voucher type and client. It excludes ESTADO 5,
        ' keeps TIPOPRECIO 1, limits results to branches belonging to Principal.SucCodigo and to
        ' sales no older than Principal.DIASBUSCADOR days, and returns at most
        ' Principal.TOPBUSCADOR rows.
        MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE T WITH (NOLOCK) " & _
            "INNER JOIN VENTAS V WITH (NOLOCK) ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL WITH (NOLOCK) ON V.CODCLIENTE = CL.CODCLIENTE " & _
            "", "LTRIM(RTRIM(V.NUMVENTA))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO <> 5 AND TIPOPRECIO = 1 AND V.CODSUCURSAL IN( SELECT CODSUCURSAL FROM SUCURSAL WHERE CODSUCURSALPERTENECE= " & Principal.SucCodigo & ")  AND DATEDIFF(DAY,V.FECHAVENTA,GETDATE()) <= " + Principal.DIASBUSCADOR + " AND V.CODEMPRESA =", _
            "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", "LTRIM(RTRIM(T.NUMTIPOCOMPRO))", _
            "Tipo", "LTRIM(RTRIM(CL.APELLIDO))", "Apellido", "LTRIM(RTRIM(CL.NOMBRE))", "Nombre", "", "", 0, Principal.TOPBUSCADOR)
        ' A key of zero means nothing was chosen. Otherwise the sale is loaded by code instead of
        ' by navigation position, and CargarDatos is set so the next navigation rebuilds the code
        ' list.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Replaces dtCodigo with a fresh code list only while CargarDatos is True, then clears the
    ''' flag, so repeated navigation reuses the same table.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, 1).Tables(0)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Each control is bound to get its value, and the bindings are then removed, leaving plain
    ''' values on the form. The bindings are cleared at the start because adding a second binding to
    ''' the same property raises an error. The code is read from dtCodigo's current row, and an
    ''' empty code (no sales) stops the load before any lookup.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TxtMoneda12.Clear()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Runs the branch field's Validated logic for the newly bound branch before the lookups
        ' below.
        TextBox17_Validated(Nothing, Nothing)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        Label54.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAIL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' The printer name comes from DETPC for this branch, this voucher type and this machine's
        ' IP, so TextBox3.Tag must already be bound.
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                                                    Principal.EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        ' Read right after the binding, so Principal.NroTimbrado holds the timbrado of the sale
        ' being shown.
        Principal.NroTimbrado = TextBox20.Text
        Principal.FechaValidezInicio = Principal.funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                                                    Principal.EmpCodigo)

        Principal.FechaValidez = Principal.funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, _
                                                                    Principal.EmpCodigo)

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO 0 selects RadioButton1 and any other value selects RadioButton2. For
        ' example, a Tag of "1" gives Val 1, so RadioButton2 is checked.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' Called once the sale's currency code is in TextBox6.Tag, before the exchange-rate and
        ' amount fields are bound.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        ' Appends the first 16 characters of FECGRA's text, which drops the seconds when the text
        ' has the form dd/mm/yyyy hh:mm:ss.
        Label45.Text = Label45.Text & "    " & dtDescripcion.Rows(0)("FECGRA").ToString.Substring(0, 16)
        Label51.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODTICKET"))
        ' A CODTICKET above zero shows the highest NUMTICKET for that ticket code, and zero hides
        ' the label.
        If Label51.Tag > 0 Then
            Label51.Text = Principal.funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, Principal.EmpCodigo)
            Label51.Text = "Ticket Nro: " & Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False
        End If
        SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, Principal.EmpCodigo)
        ' Removing the bindings here leaves the values in the controls. Edits then no longer write
        ' back to dtDescripcion, and the next call can bind again.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' With the bindings gone, each amount field passes its current text through TextoSQL.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        ' The retry counter restarts at zero for each loaded sale.
        reintentoEnvios = 0
        ' The sale's related data (gift cards, invoices to collect, quotation, containers and
        ' detail lines) is loaded last, using the code now in TextBox1.
        RecuperarTarjetaRegalo(Val(TextBox1.Text))
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)
    End Sub

#End Region
End Class
End Namespace
