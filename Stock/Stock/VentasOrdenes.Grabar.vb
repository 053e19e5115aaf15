' Handles saving, cancelling, deleting and browsing sales records on a sales-order form. Grabar
' checks the header fields in a fixed order and then applies the credit-limit and server-date
' checks. It then inserts or modifies through sentVentas, depending on the save button's caption.
' Afterwards it resets the form, prints and starts a new entry. Browsing moves the binding
' position over dtCodigo, the list of sale keys, and AsignarDataBinds copies the chosen sale's
' values into the controls. The shared CargarDatos flag is set after a save, cancel, delete or
' search so that the next VerificarDatos reloads dtCodigo before the position is used.
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Only the first failing check in the chain acts: it shows its message and moves focus to that
    ''' field, and nothing is saved.
    ''' </summary>
    Private Sub Grabar()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
        ElseIf Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
        ElseIf TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        ElseIf TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
        ElseIf detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
        Else
            ' The limit is checked only when CONTROLLIMITE is 1. The total in TxtMoneda12 is
            ' converted by the rate in TxtMoneda1: a total of 100 at rate 7000 gives 700000, which
            ' is blocked if LimiteCredito is 500000.
            If CONTROLLIMITE = 1 Then
                If LimiteCredito < CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text) Then
                    MsgBox("El Total de Factura supera el Límite de Crédito del Cliente" & Chr(13) & Chr(10) & "Consulte con el Administrador", 16, "Venta")
                    cmdGrabar.Focus()
                    Exit Sub
                End If
            End If
            Dim fechaserver As Date
            ' When RadioButton1 is checked, any instalment data is discarded first, and then the
            ' sale date is compared with the date read from the database server.
            If RadioButton1.Checked = True Then
                detCobranza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                ' The date comes from the server's GETDATE formatted with style 103 (dd/mm/yyyy),
                ' so the check uses the server clock and not the local one.
                fechaserver = CDate(funcion.Descripcion_Tabla("CONVERT(VARCHAR(10), GETDATE(), 103)", "EMPRESA", "CODEMPRESA = " & EmpCodigo & " ---", EmpCodigo, EmpCodigo))
                If Fecha1.FechaDate > fechaserver Then
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor." & Chr(13) & Chr(10) & "No puede ingresar movimientos con fecha mayor.", MsgBoxStyle.Information, "Control de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
            ' The payment mode passed to the data layer is 0 for RadioButton1 and 1 otherwise.
            ' VerificaContadoCredito runs only in the second case.
            Dim credito As Integer
            If RadioButton1.Checked = True Then
                credito = 0
            Else
                credito = 1
                VerificaContadoCredito()
            End If
            ' The save mode is chosen by the button caption: "&Grabar" inserts and "&Grabar Mod."
            ' modifies. Any other caption skips both and still runs the reset, print and new-entry
            ' steps below.
            If cmdGrabar.Text = "&Grabar" Then
                ' Insertar returns the new sale key as text. The returned "0" is treated as
                ' failure, and the form is left as it is so the user can retry.
                TextBox1.Text = sentVentas.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Sucursal, CLng(TextBox2.Tag), _
                CInt(TextBox3.Tag), TextBox4.Tag, TextBox4.Text, _
                Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, _
                TxtMoneda10.TxtMonedaBase, _
                TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, credito, TextBox18.Text, IpMaquina, dtPresupuestoVenta, TxtMoneda10.Tag)
                If TextBox1.Text = "0" Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            ElseIf cmdGrabar.Text = "&Grabar Mod." Then

                ' The stamped number is rebuilt as "001", then IpMaquina, then the Tag left-padded
                ' with zeros to 7 characters, so a Tag of "45" becomes "0000045". The current key
                ' in TextBox1 is passed in and then overwritten by the result.
                TextBox1.Text = sentVentas.Modificar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Sucursal, CLng(TextBox2.Tag), CInt(TextBox3.Tag), "001" & IpMaquina & CStr(TextBox4.Tag).PadLeft(7, "0"c), _
                TextBox4.Text, _
                Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, _
                TxtMoneda10.TxtMonedaBase, _
                TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detVentas, detCobranza, credito, TextBox18.Text, IpMaquina, CLng(TextBox1.Text))

                If TextBox1.Text = "0" Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    Mensaje("Registro modificado correctamente", WinPopup1)
                End If
            End If

            ' After a successful save, CargarDatos makes the next navigation reload the key list,
            ' and the currency, rate and client fields become editable again.
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' A modification only restores the caption. An insert instead loads the newly returned
            ' key so the saved record is shown before it is printed and the form is reset.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(TextBox1.Text)
            End If
            Imprimir()
            Nuevo()
        End If

    End Sub

    ''' <summary>
    ''' Declining the confirmation returns focus to TextBox9 and leaves everything untouched.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' In modify mode the loaded record stays on screen; only the detail-line state and the
            ' grid selection are reset. Any error from UnSelect, for example when there is no
            ' current row, is ignored.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try
            Else
                ' In insert mode the header and detail are cleared, and VerificarDatos reloads the
                ' key list because CargarDatos was just set.
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If
        Else
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An empty key means no record is loaded, so there is nothing to delete.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        ' Deletion is refused when the ESTADO check returns 1, or when payments, an accounting
        ' entry or a sales-book link exist for this sale. A Maximo result greater than 0 serves as
        ' an existence test for each of the last three.
        If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1 Then
            Mensaje("Esta factura está anulada y no se puede eliminar", WinPopup1)
        ElseIf funcion.Maximo("CODVENTA", "FACTURAAFECTADA " & _
            "WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
        ElseIf funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI " & _
            "WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
        ElseIf funcion.Maximo("CODVENTA", "VENTAS " & _
            "WHERE CODVENTA = " & Val(TextBox1.Text) & " " & _
            "And CODCONVENTAS IS NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
        Else
            ' The deletion goes ahead only after the user confirms. sentVentas.Eliminar receives
            ' the header values and both detail tables and reports success as a Boolean.
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, _
                        EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, _
                        Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox2.Tag) Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    ' The header is cleared first, then the key list is reloaded and rebound
                    ' through VerificarDatos, and the detail lines are cleared last.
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


    End Sub

#Region "Recorrer Datos"
    ''' <summary>
    ''' Each navigation method calls VerificarDatos first so that a pending reload happens before
    ''' the position changes. The binding manager keeps the position inside the existing rows, so
    ''' Siguiente on the last row stays there.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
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
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    ''' <summary>
    ''' The lookup lists sales joined with their voucher type and client. It leaves out ESTADO 5 and
    ''' keeps only sales that appear in VENTASEXPEDICION, with the date and delivery address shown
    ''' as extra columns.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("" & _
            "VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", _
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
            "V.CODVENTA", _
            "RTRIM(V.NUMVENTATIMBRADO)", _
            "Buscar Venta", _
            "V.ESTADO <> 5 AND CODVENTA IN (SELECT CODVENTA FROM VENTASEXPEDICION) AND V.CODEMPRESA =", _
            "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", "V.DIRENVIO", "Orden", _
            "", "", "", "", "")
        ' Campo_clave_tablas holds the key picked in the lookup; 0 means nothing was chosen, and
        ' the form is then left as it was.
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' The key list is reloaded only when the flag is set, and the flag is cleared afterwards so
    ''' later moves reuse the loaded list.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' The binding of TextBox1 to CODVENTA makes its text show the key at the current position of
    ''' dtCodigo. An empty key, as with an empty list, stops before any detail is loaded.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))

        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        ' The full header of the current sale is fetched by key, and each control takes its
        ' display text from one column and its internal code (Tag) from another.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        ' The printer name is looked up by branch, voucher type and this machine's IP, so this
        ' lookup must follow the bindings that fill TextBox17.Tag and TextBox3.Tag.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
         " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO 0 selects RadioButton1 and any other value selects RadioButton2, which
        ' matches the 0/1 mode that Grabar sends when saving.
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))


        ' The money and rate formats are set up before the amount fields receive their values.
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

        ' The bindings are removed right after they have filled the controls, so the values stay
        ' as plain text, later edits do not write back to dtDescripcion, and the next call starts
        ' with no bindings.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount field is passed its own current text again through TextoSQL, including
        ' TxtMoneda9 and TxtMoneda12, which were not bound above.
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

        ' The receivables, the related budget and the detail lines for the sale are loaded only
        ' after the header values are in place.
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarDetalle(0)



    End Sub

#End Region

End Class
End Namespace
