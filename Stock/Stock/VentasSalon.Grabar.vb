' Partial form for entering and maintaining sales. It sets how many decimals each amount field
' shows, fills a new sale with configured defaults (voucher type, client, VAT, price priority),
' checks and saves or updates the sale through sentVentas, deletes a sale once no dependent
' records exist, and steps through the dtCodigo records. Nuevo resets the form; Grabar checks
' fields in a fixed order, saves, prints and then calls Nuevo again. The caption of cmdGrabar
' ("&Grabar" or "&Grabar Mod.") acts as the shared insert-or-update flag. Tag properties carry
' database codes while Text carries the visible numbers.
Imports Funcion.MaskClass
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads the DECIMALES column of the currency whose NUMMONEDA is in TextBox6, so TextBox6 must
    ''' already hold the currency number. A value of 0 makes every listed amount field whole-number;
    ''' any other value applies CANDECIMALESIMPORTE. The result is also kept in canDecimales.
    ''' </summary>
    Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub


    ''' <summary>
    ''' Exchange-rate fields follow the company-wide flag from funcion.DecimalPrincipal, not the
    ''' selected currency, so changing currency does not change their decimals.
    ''' </summary>
    Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If

    End Sub
    ''' <summary>
    ''' Product fields always use 5 decimals, whatever the currency.
    ''' </summary>
    Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5

    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, this looks the currency up by its code (CODMONEDA), not by its number.
    ''' It only changes TxtMoneda24, and txtPrecio stays at 5 decimals either way.
    ''' </summary>
    Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        txtPrecio.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' The data bindings only copy the first row of each DataSet into the text boxes. The VAT code
    ''' comes first, because its Val feeds the lookup of percentage and coefficient.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim data As New DataSet
            Dim dtIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            data = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", data, "Table.CODIVA"))

            dtIva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtIva, "Table.COHEFICIENTE"))

            ' The bindings are removed after the values are copied, so later edits or reloads do
            ' not write back into, or follow, these DataSets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)


            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Finally runs even after an exception. An empty percentage, whether from no default
            ' row or a failed lookup, therefore always produces the warning.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the CODPRIORIDAD of the first row returned by OrdenPrioridad in TextBox14.Tag. The
    ''' empty Catch swallows the error when the table has no rows, and TextBox14.Tag then keeps its
    ''' earlier value for the check below.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtOrdenPrioridad As New DataTable
            dtOrdenPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo).Tables(0)

            TextBox14.Tag = dtOrdenPrioridad.Rows(0).Item("CODPRIORIDAD")

        Catch

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Splits diasVencimiento into a frequency in days and a count of 30-day instalments. For
    ''' example, 20 days gives frecuencia 20 and cantidadcuotas 0, while 90 days gives 90/30 = 3, a
    ''' whole number, so frecuencia is 30 and cantidadcuotas is 3.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' ConfiguracionVenta runs before any of the flags below (MODIFICAPRECIO, CONTROLLIMITE,
    ''' CALCIVA, CALCDESC) are read.
    ''' </summary>
    Private Sub Nuevo()
        ConfiguracionVenta()
        ' Machines "014" and "015" get MODIFICAPRECIO = 1 and an editable TextBox17 regardless of
        ' user level. Elsewhere, level-3 users get a read-only TextBox17.
        If IpMaquina.Equals("014") Or IpMaquina.Equals("015") Then
            MODIFICAPRECIO = 1
            TextBox17.ReadOnly = False
        Else
            If UsuNivel = 3 Then
                TextBox17.ReadOnly = True
            Else
                TextBox17.ReadOnly = False
            End If

        End If
        ' The credit-limit labels and fields are only shown when CONTROLLIMITE is not 0. Grabar
        ' reads TxtMoneda30 only when CONTROLLIMITE = 1.
        If CONTROLLIMITE = 0 Then
            Label21.Visible = False
            Label33.Visible = False
            Label36.Visible = False
            Label37.Visible = False
            TxtMoneda26.Visible = False
            TxtMoneda28.Visible = False
            TxtMoneda29.Visible = False
            TxtMoneda30.Visible = False
        Else
            Label21.Visible = True
            Label33.Visible = True
            Label36.Visible = True
            Label37.Visible = True
            TxtMoneda26.Visible = True
            TxtMoneda28.Visible = True
            TxtMoneda29.Visible = True
            TxtMoneda30.Visible = True
        End If
        limpiar()
        limpiarDetalle()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        DeshabilitarBotones()
        HabilitarPaneles()
        cmdGrabar.Text = "&Grabar"
        ' Sets TextBox17 to "0602" and calls its Validated handler directly with Nothing
        ' arguments, so the value is resolved as if the user had typed it.
        TextBox17.Text = "0602"
        TextBox17_Validated(Nothing, Nothing)

        ' The default voucher type is the RANGOTICKET setting of VENTASCONFIG row 1. Tag keeps the
        ' code, while the number and description are looked up from TIPOCOMPROBANTE with that
        ' code.
        TextBox3.Tag = funcion.Validar_Tabla("RANGOTICKET", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)


        ' The default client comes from the same configuration row. The label shows the trimmed
        ' surname and name joined by a space.
        TextBox2.Tag = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", EmpCodigo)
        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

        Fecha1.Text = Now.ToShortDateString

        MonedaPredeterminada()
        ' Because of the earlier override, machines "014" and "015" always get an editable
        ' TxtMoneda4.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()
        Label9.Text = UsuDescripcion
        ' The Validated handlers are invoked by hand so the default voucher and client are
        ' processed as if the user had entered them.
        TextBox3_Validated(Nothing, Nothing)
        TextBox2_Validated(Nothing, Nothing)
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Each check below shows a message, focuses the offending control and leaves without saving.
    ''' Only when every check passes does the sale reach sentVentas.
    ''' </summary>
    Private Sub Grabar()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        ' A date that parses but fails ControlFechaCierre is also wiped, so the user must type it
        ' again.
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)

            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val returns 0 for non-numeric text, so a rate that is not a number is rejected here as
        ' well.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        Else
            'SI LA VARIABLE CONFIG DE FACTURACION ES RANGO TICKET,LA FACTURA TENDRA MENOS DE 6 ITEMS, SI NO HASTA 11
            If TextBox3.Tag = RANGOTICKET Then
                ' For the RANGOTICKET voucher, the limit applies only with no budget rows,
                ' EstadoDetalle 0 and a printer name set. More than 5 rows (6 or more) clears the
                ' current detail entry and stops the save. Other vouchers allow up to 11 rows.
                If detVentas.Rows.Count > 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And (Not nomImpresora.Equals("")) Then

                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If detVentas.Rows.Count > 11 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

            ' Only for sales with RadioButton2 checked (tipoMovimiento 1) and limit control on. A
            ' negative TxtMoneda30 means the limit is exceeded, and the user may still go ahead by
            ' answering Yes.
            If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
                If CDec(TxtMoneda30.Text) < 0 Then
                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "¿Desea continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.No Then
                        cmdGrabar.Focus()
                        Exit Sub
                    End If
                End If
            End If


            ' With RadioButton1 checked, any instalment rows are discarded and the grid unbound,
            ' so detCobranza is sent empty.
            If RadioButton1.Checked = True Then
                detCobranza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

            Dim tipoMovimiento As Integer
            If RadioButton1.Checked = True Then
                tipoMovimiento = 0
            Else
                tipoMovimiento = 1
            End If

            ParametrosContables()

            ' strMsg starts empty. It is shown only when the insert fails and it is no longer
            ' empty.
            Dim strMsg As String
            strMsg = ""

            ' The button caption selects insert or update, and Cancelar and this method reset it
            ' to "&Grabar".
            If cmdGrabar.Text = "&Grabar" Then
                ' Insertar returns the new sale code, which is stored in TextBox1. A value of "0"
                ' is treated as failure, and the form then stays as it is for another try.
                TextBox1.Text = sentVentas.Insertar(codSucursalPertenece,
                                TextBox6.Tag,
                                UsuCodigo,
                                EmpCodigo,
                                TextBox17.Tag,
                                Sucursal,
                                TextBox2.Tag,
                                TextBox3.Tag,
                                TextBox4.Tag,
                                TextBox4.Text,
                                Fecha1.FechaCadena,
                                TxtMoneda1.TxtMonedaBase,
                                TxtMoneda2.TxtMonedaBase,
                                TxtMoneda7.TxtMonedaBase,
                                TxtMoneda8.Tag,
                                TxtMoneda11.Tag,
                                TxtMoneda10.TxtMonedaBase,
                                TxtMoneda17.TxtMonedaBase,
                                TextBox7.Tag,
                                0,
                                TextBox11.Text,
                                detVentas,
                                detCobranza,
                                tipoMovimiento,
                                TextBox18.Text,
                                IpMaquina,
                                dtPresupuestoVenta,
                                dtEnvase,
                                1,
                                PuntoExpedicion,
                                CodSucursalTimbrado,
                                IVA_VENTAS,
                                IRE_VENTAS,
                                IRP_RSP_VENTAS,
                                NOIMPUTA_VENTAS,
                                0,
                                strMsg,
                                Nothing,
                                Nothing,
                                Nothing,
                                Nothing,
                                Nothing,
                                "0",
                                "0",
                                7,
                                0,
                                "0",
                                Nothing)
                If TextBox1.Text = "0" Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)

                    If strMsg <> "" Then
                        MsgBox(strMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                    End If


                    Exit Sub
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            Else 'Actualizar
                ' The update is keyed by Val(TextBox1.Text), and its result is not checked before
                ' moving on.
                sentVentas.Modificar(Val(TextBox1.Text),
                TextBox6.Tag,
                UsuCodigo,
                EmpCodigo,
                TextBox17.Tag,
                Sucursal,
                TextBox2.Tag,
        TextBox3.Tag,
        TextBox4.Tag,
        TextBox4.Text,
        Fecha1.FechaCadena,
        TxtMoneda1.TxtMonedaBase,
        TxtMoneda2.TxtMonedaBase,
        TxtMoneda7.TxtMonedaBase,
        TxtMoneda8.Tag,
        TxtMoneda11.Tag,
        TxtMoneda10.TxtMonedaBase,
        TxtMoneda17.TxtMonedaBase,
        TextBox7.Tag,
        0,
        TextBox11.Text,
        detVentas,
        detCobranza,
        tipoMovimiento,
        0, 0)
            End If

            HabilitarBotones()


            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' After an update only the caption is reset. After an insert, the new record is loaded
            ' by its code from TextBox1.
            If cmdGrabar.Text = "&Grabar Mod." Then

                cmdGrabar.Text = "&Grabar"

            Else
                AsignarDataBindsBuscar(TextBox1.Text)
            End If

            ' Printing happens before Nuevo, because Nuevo clears the form and the detail tables
            ' that were just saved.
            Imprimir()
            Nuevo()
        End If

    End Sub
    Private Sub Cancelar()
        ' Answering No only returns focus to the product field, and nothing is reset.
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' In update mode the loaded data is kept. Only the line counter and detail state are
            ' reset, and the grid row is unselected, with errors ignored when there is no current
            ' row.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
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

    Private Sub Eliminar()
        Dim inta As Integer
        Dim Fecha
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        Else
            ' Reads the stored sale date as a dd/mm/yyyy string (SQL style 103), or empty when the
            ' date is null, and checks it against the closing date before anything else.
            Fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
            If ControlFechaCierre(Fecha) = False Then
                Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Else
                ' ESTADO 1 marks an annulled invoice. The message is informational, and inta is
                ' still passed on to sentVentas.Eliminar.
                inta = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
                If inta = 1 Then
                    Mensaje("Esta factura está anulada", WinPopup1)
                End If
                Dim Max As Long
                'VALIDACIONES DE ELIMINACION

                'VALIDA QUE NO FUE GENERADO UNA COBRANZA
                Max = funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                ' funcion.Maximo receives the table name together with a WHERE clause. Any result
                ' above 0 means a related row exists, and deletion is refused.
                If Max > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
                    Exit Sub
                End If

                'VALIDA QUE NO FUE GENERADO DESDE RRHH
                Max = funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                If Max > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
                    Exit Sub
                End If
                'VALIDA QUE NO FUE GENERADO EL ASIENTO CORRESPONDIENTE
                Max = funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
                If Max > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
                    Exit Sub
                End If

                ' A non-null CODCONVENTAS means the sale is already included in the sales book.
                Max = funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ")
                If Max > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
                    Exit Sub
                End If

                If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then

                    ' The loaded detail and collection tables go along with the header values.
                    ' Only a True result clears the form and reloads the record list.
                    If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, EmpCodigo,
                           TextBox6.Tag,
                           TxtMoneda1.TxtMonedaBase,
                           TxtMoneda2.TxtMonedaBase, TextBox4.Text,
                           TextBox3.Tag,
                           UsuCodigo,
                           Fecha1.FechaCadena,
                           TxtMoneda12.TxtMonedaBase,
                           TextBox2.Tag,
                           inta,
                           Nothing) = True Then
                        Mensaje("Registro eliminado correctamente", WinPopup1)
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()

                    Else
                        Mensaje("El registro no se ha eliminado", WinPopup1)
                    End If
                    cmdNuevo.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each navigation method calls VerificarDatos, moves the currency manager of dtCodigo and then
    ''' rebinds the controls with AsignarDataBinds.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager clamps the position to the valid range, so stepping past either end
        ' stays on the first or last record.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

End Class
End Namespace
