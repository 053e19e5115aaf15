' Saves, cancels and deletes retail sales on this form, and moves between and searches the sales
' records of 2015. Grabar checks the header fields and the detail in a fixed order. It then
' rejects a receipt number or balance ticket that is already used, and passes the form values and
' the detail, collection, budget and container tables to sentVentas.Insertar. After a successful
' save it rebinds the new sale, prints and starts a new one. The navigation methods call
' VerificarDatos, which reloads the code list dtCodigo only when the CargarDatos flag is set, then
' move the binding position and call AsignarDataBinds. AsignarDataBinds fills every header control
' from dtDescripcion for the current CODVENTA, and the caption of cmdGrabar ("&Grabar" or "&Grabar
' Mod.") selects the mode throughout.
Imports Stock.Principal
Imports Stock.SentVentas
Imports Datos
Imports Stock.Funcion
Imports Stock.QuaneRio
Imports Stock.TxtMoneda
Imports Stock.WinPopup
Imports Stock.BD
Imports Stock.JalreNix
Imports System.IO.Ports

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

#Region "GRABAR"
#Region "GRABAR"
    ''' <summary>
    ''' Each check focuses the offending control and exits, so nothing is written until every field,
    ''' the detail and both duplicate checks pass.
    ''' </summary>
    Private Sub Grabar()
        Dim PuntoExpedicion As String
        Dim NumSucursal As Integer
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Me.WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Me.WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", Me.WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", Me.WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Empty text has already been rejected above, so this comparison with 0 only sees a filled
        ' box.
        If TxtMoneda1.Text = 0 Then
            Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = 0 Then
            Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", Me.WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        ' A sale with no detail rows cannot be saved, and focus goes back to the detail entry box.
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", Me.WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TextBox4.Text <> "" Then
            ' Duplicate check on the receipt number: it matches on the same CODCOMPROBANTE and the
            ' same NUMVENTA, either on the exact date or anywhere in the same month and year. For
            ' example, a date of 15/03/2015 collides with any sale of that comprobante and number
            ' in March 2015. A hit clears the comprobante and number.
            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND (FECHAVENTA = '" & CType(Fecha1.Text, String) & "' OR ( MONTH(FECHAVENTA) = " & CType(Fecha1.Text, Date).Month & " AND YEAR(FECHAVENTA) = " & CType(Fecha1.Text, Date).Year & " ) ) AND NUMVENTA", CStr(TextBox4.Text), EmpCodigo) > 0 Then
                MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas de Salón")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        ' For a cash sale (RadioButton1) any installment rows are discarded and the grid is
        ' unbound. For credit, the installments are only generated when none exist yet.
        If RadioButton1.Checked = True Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        Else
            If detCobranza.Rows.Count = 0 Then
                VerificaContadoCredito()
            End If
        End If
        ' The payment mode goes to Insertar as the text "0" for cash and "1" for credit.
        Dim NumModalidadPago As Integer
        If RadioButton1.Checked = True Then
            NumModalidadPago = 0
        Else
            NumModalidadPago = 1
            ' Credit is refused for the general client: the client fields are reset and the save
            ' stops.
            If TextBox2.Tag = CLIENTESGENERALES Then
                Mensaje("No puede hacer una venta crédito al Cliente Salón")
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' Comprobante "AUI" takes the second expedition point. The branch office is the same in
        ' both branches.
        If TextBox3.Text = "AUI" Then
            PuntoExpedicion = PuntoExpedicion2
            NumSucursal = codSucursalPertenece
        Else
            PuntoExpedicion = Principal.PuntoExpedicion
            NumSucursal = codSucursalPertenece
        End If

        ' A balance ticket may back only one sale. If CodTicket is already stored in VENTAS, the
        ' message shows its highest NUMTICKET from VENTASBALANZA.
        If funcion.Descripcion_Tabla("CODTICKET", "VENTAS", "CODTICKET", CodTicket, EmpCodigo) > 0 Then
            Dim NumTicket As String = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", CodTicket, EmpCodigo)
            Mensaje("Este ticket Nro: " & NumTicket & " ya fue ingresado. Verifique!!!", Me.WinPopup1)
            Exit Sub
        End If

        ' strError is passed to Insertar and is shown only when the insert fails and it is not
        ' empty.
        Dim strError As String = ""
        ' The insert runs only in new-record mode. Insertar's result becomes the sale code in
        ' TextBox1, and "0" means nothing was saved. In "&Grabar Mod." mode no insert happens
        ' here, but the steps after this block still run.
        If CType(cmdGrabar.Text, String) = "&Grabar" Then
            TextBox1.Text = sentVentas.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox4.Text, Fecha1.FechaTimeCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, CStr(NumModalidadPago), TextBox18.Text, IpMaquina, dtPresupuestoVenta, dtEnvase, 1, PuntoExpedicion, CodSucursalTimbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, 0, strError, Nothing, Nothing, Nothing, Nothing, Nothing, "0", "0", NumSucursal, CodTicket, "0", Nothing)
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", Me.WinPopup1)
                If strError <> "" Then
                    MsgBox(strError, MsgBoxStyle.Information)
                End If
                Exit Sub
            End If
            Mensaje("Registro grabado correctamente", Me.WinPopup1)
        End If
        ' Setting CargarDatos makes the next VerificarDatos reload the code list, so the new sale
        ' becomes reachable by navigation.
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TextBox2.ReadOnly = False
        ' In modify mode only the caption is restored. Otherwise the saved sale is bound by its
        ' new code before Imprimir and Nuevo run.
        If CType(cmdGrabar.Text, String) = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(CLng(TextBox1.Text))
        End If
        Imprimir()
        Nuevo()
    End Sub
#End Region
#End Region

#Region "CANCELAR"
#Region "CANCELAR"
    ''' <summary>
    ''' On Yes the buttons, permissions for the "Ventas" module and the editable fields are
    ''' restored. In modify mode only the line-edit state is reset and the loaded sale stays. In new
    ''' mode header and detail are cleared and the list is reloaded. On No, focus returns to the
    ''' detail entry.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", Me.WinPopup1)
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ModuloCodigo = "Ventas"
            funcion.Otorgarpermisos_ventas(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, EmpCodigo)
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Me.Linea = 0
                EstadoDetalle = 0
                ' Any exception from unselecting the current grid row is ignored, so cancelling
                ' always completes.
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
#End Region
#End Region

#Region "ELIMINAR"
#Region "ELIMINAR"
    ''' <summary>
    ''' Does nothing when no sale is loaded. Each block below stops deletion with its own message,
    ''' and the order of the checks decides which message the user sees.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub

        Dim Estado As Integer
        ' The sale date is read as text in style 103 and passed to ControlFechaCierre. Sales dated
        ' before the current closing date are not deleted.
        If Not ControlFechaCierre(funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", Me.WinPopup1)
            Exit Sub
        End If

        ' Estado is later passed to sentVentas.Eliminar. A value of 1 only shows a notice and does
        ' not stop the deletion.
        Estado = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", CType(Val(TextBox1.Text), String), CType(EmpCodigo, String))
        If Estado = 1 Then
            Mensaje("Esta factura está anulada", Me.WinPopup1)
        End If
        ' Maximo returning more than 0 means at least one row in that table references this sale.
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", Me.WinPopup1)
            Exit Sub
        End If
        ' A non-null CODCONVENTAS marks the sale as already in the sales book.
        If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", Me.WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
            ' Receives the sale code, the detail and collection tables and the currency amounts,
            ' and returns True on success. Success clears the form and forces a reload of the code
            ' list.
            If sentVentas.Eliminar(CType(Val(TextBox1.Text), Long), TextBox17.Tag, detVentas, detCobranza, EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CType(TextBox4.Text, String), TextBox3.Tag, UsuCodigo, CType(Fecha1.FechaCadena, String), TxtMoneda12.TxtMonedaBase, CLng(TextBox2.Tag), Estado, Nothing) Then
                Mensaje("Registro eliminado correctamente", Me.WinPopup1)
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", Me.WinPopup1)
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub
#End Region
#End Region

#Region "Primero"
#Region "Primero"
    ''' <summary>
    ''' Each navigation method first lets VerificarDatos reload the list if it is stale, then moves
    ''' the position and rebinds the controls.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
#End Region
#End Region

#Region "Siguiente"
#Region "Siguiente"
    Public Sub Siguiente()
        VerificarDatos()
        ' The currency manager keeps Position inside the list, so pressing next on the last record
        ' stays there.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
#End Region
#End Region

#Region "Anterior"
#Region "Anterior"
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
#End Region
#End Region

#Region "Último"
#Region "Último"
    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row of dtCodigo.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
#End Region
#End Region

#Region "Buscar_Tabla"
#Region "Buscar_Tabla"
    ''' <summary>
    ''' The picker lists sales that are not in state 5, with comprobante type '90', a 2015 date and
    ''' TIPOPRECIO 1. Each entry shows type, number and client name, plus the date, and the key is
    ''' V.CODVENTA.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla(
            "VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE",
                "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))",
                "V.CODVENTA",
                "RTRIM(V.NUMVENTATIMBRADO)",
                "Buscar Venta",
                "V.ESTADO <> 5 AND T.NUMTIPOCOMPRO = '90' AND YEAR(V.FECHAVENTA) = 2015 AND TIPOPRECIO = 1 AND V.CODEMPRESA =", "",
                "",
                "CONVERT(VARCHAR(10), V.FECHAVENTA,103)",
                "Fecha", "", "", "", "", "", "", "", "", 0, "100")

        ' A key of 0 means nothing was chosen, and the current record is left as is.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
#End Region
#End Region

#Region "VERIFICAR ULTIMOS DATOS"
#Region "VERIFICAR ULTIMOS DATOS"
    ''' <summary>
    ''' Reloads only when CargarDatos is set and then clears the flag, so repeated navigation reuses
    ''' the same list until a save, delete or cancel sets it again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigoVentas2015(EmpCodigo, 1)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
#End Region
#End Region

#Region "ASIGNAR DATA BINDS"
#Region "ASIGNAR DATA BINDS"
    ''' <summary>
    ''' TextBox1 takes CODVENTA from the current row of dtCodigo. If it is empty (no sales), no
    ''' further binding is done. Otherwise dtDescripcion is fetched for that code, and each binding
    ''' copies its column into the control.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        dtDescripcion = sentVentas.DsRecorrerDescripcionVentas2015(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called directly after the branch-office binding, with no sender or event arguments.
        TextBox17_Validated(Nothing, Nothing)

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        'Buscamos el Nombre de la Impresora que viene asignado en DETPC
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

        TextBox20.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO 0 selects cash and any other value selects credit, the same encoding
        ' Grabar writes.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' The decimal settings are applied after the currency is bound and before the amount boxes
        ' receive their values.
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
        Label51.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODTICKET"))
        ' A CODTICKET above 0 shows the linked balance ticket number. Otherwise the label is
        ' hidden.
        If Label51.Tag > 0 Then
            Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, EmpCodigo)
            Label51.Text = "Ticket Nro: " & Label51.Text
            Label51.Visible = True
        Else
            Label51.Visible = False
        End If

        'Llamamos al Sub TextoSQL para sustituir las Comas por Puntos...
        LimpiarDatabinds()
        ' TextoSQL works on the text the bindings placed in each amount box. TxtMoneda9 and
        ' TxtMoneda12 are converted as well, although they are not bound above.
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
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' The dependent collections, budget, containers and detail are loaded last, once the
        ' header fields for this sale are filled.
        CargaFacturaCobrar()

        CargaPresupuestoVenta()

        CargarEnvase()

        CargarDetalle(0)
    End Sub
#End Region
#End Region


End Class
End Namespace
