' Saves, cancels, deletes, navigates, looks up and loads currency data for the partial Canjes
' form. Grabar checks the header fields in a fixed order. It then either inserts through
' SentCanjes.Insertar and runs Aplicacion, calling SentCanjes.Eliminar on the new key if
' Aplicacion returns False, or updates through SentCanjes.Modificar when the button caption is not
' "&Grabar". The shared CargarDatos flag tells VerificarDatos to reload the dtCodigo key list.
' Navigation moves the BindingContext position over dtCodigo, and AsignarDataBinds reloads
' dtDescripcion for the current key. Both binding routines bind controls only to copy values in,
' then detach them before loading the NC and detail data.
Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()

        ' Only this check trims whitespace; the ElseIf chain below compares the raw text with an
        ' empty string.
        If TextBox11.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox11.Focus()
            Exit Sub
        End If

        ' The checks form one ElseIf chain, so only the first failing field gets a message and
        ' focus. Reordering the branches changes which control the user is sent to.
        If TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox5.Focus()
            Exit Sub

        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub

        ElseIf TextBox10.Text = "" Then
            Mensaje("Ingrese una Transferencia", WinPopup1)
            TextBox10.Focus()
            Exit Sub

        ElseIf detCanje.Rows.Count = 0 And detOrdenCompra.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox6.Focus()
            Exit Sub

        End If
        ' ESTADOCANJE goes only to Insertar; the Modificar call below does not receive it.
        If CheckBox1.Checked = True Then
            ESTADOCANJE = 1
        Else
            ESTADOCANJE = 0
        End If
        If cmdGrabar.Text = "&Grabar" Then

            ' Lookup textboxes show numbers in Text and carry database codes in Tag, so the codes
            ' are taken from Tag. Insertar's return value, the new CODCANJE, is written into
            ' TextBox8.
            Me.TextBox8.Text = SentCanjes.Insertar(SucCodigo, CLng(TextBox2.Tag), CLng(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, CLng(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detCanje, IpMaquina, TxtMoneda6.TxtMonedaBase, _
                                                   TextBox9.Text.Trim, CLng(TextBox11.Tag), CLng(TextBox10.Tag), ESTADOCANJE, detOrdenCompra)
            ' A returned key of 0 is treated as a failed insert.
            If CDbl(TextBox8.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                ' If Aplicacion fails, the canje just inserted is removed with the same header
                ' values and detail tables, so it is not left stored.
                If Aplicacion() = True Then
                    ' Reads back the NUMCANJE stored for the new key. If it differs from the typed
                    ' number, the form shows the stored one; for example, typed 15 and stored 16
                    ' gives "Registro grabado con Numero 16".
                    TextBox4.Tag = funcion.Descripcion_Tabla("NUMCANJE", "CANJE", "CODCANJE", Me.TextBox8.Text, EmpCodigo)
                    If TextBox4.Text <> TextBox4.Tag Then
                        TextBox4.Text = TextBox4.Tag
                        Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                    End If
                Else
                    SentCanjes.Eliminar(CLng(Val(TextBox8.Text)), detCanje, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase, detOrdenCompra)
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
            End If
        Else
            ' The modify path passes the loaded record's branch (TextBox1.Tag) and the edited
            ' branch (TextBox2.Tag). It does not pass detOrdenCompra, the transfer code or the
            ' state flag.
            If SentCanjes.Modificar(CLng(TextBox8.Text), CLng(TextBox5.Tag), UsuCodigo, EmpCodigo, CInt(TextBox1.Tag), CInt(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, detCanje, TextBox9.Text.Trim, CLng(TextBox11.Tag)) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If
        ' Reached only after a successful insert or modify, since every failure exits earlier.
        ' Setting CargarDatos makes the next VerificarDatos reload dtCodigo.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, the caption is reset to "&Grabar". After an insert, the new record is
        ' reloaded from the key now in TextBox8.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox8.Text)
        End If
        ' Printing follows both successful paths.
        ImprimirComprobante()
    End Sub

    Private Sub Cancelar()
        ' On No nothing changes. On Yes the form is cleared and CargarDatos is set, so
        ' VerificarDatos reloads the key list and rebinds the current position.
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Canjes") = MsgBoxResult.Yes Then

            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()

        ' With no current key (empty or 0 in TextBox8) there is nothing to delete.
        If Val(TextBox8.Text) = 0 Then Exit Sub

        Dim i As Long
        Dim Paganza As Boolean = False
        For i = 0 To Me.detOrdenCompra.Rows.Count - 1

            ' For each order row, funcion.Maximo searches PAGANZAS for CODCOMPROBANTE 250 with
            ' that row's numcompra and the supplier in TextBox11.Tag. Single quotes in numcompra
            ' are doubled so the value stays inside the SQL literal. The first hit stops the loop.
            If funcion.Maximo("CODPAGANZAS", "PAGANZAS WHERE CODCOMPROBANTE = 250  AND NUMCOMPROBANTE = '" & Replace(detOrdenCompra.Rows(i)("numcompra").ToString(), "'", "''") & "' AND CODPROVEEDOR = " & TextBox11.Tag & " ") > 0 Then
                Paganza = True
                Exit For
            End If
        Next

        ' Any hit blocks deletion before the confirmation prompt is shown.
        If Paganza = True Then
            Mensaje("Este Canje no se puede eliminar " & vbCrLf & "porque tiene Nota de Crédito en cuenta corriente.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Canje") = MsgBoxResult.Yes Then

            ' Uses the same arguments as the removal in Grabar. On success, CargarDatos is set
            ' before Limpiar and VerificarDatos so the key list is reloaded without the deleted
            ' record.
            If SentCanjes.Eliminar(CLng(TextBox8.Text), detCanje, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase, detOrdenCompra) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                CargarDatos = True
                Limpiar()
                LimpiarDetalle()
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every navigation routine resets EstadoDetalle, lets VerificarDatos reload dtCodigo if
    ''' flagged, moves the position, then rebinds so TextBox8 picks up the new row's CODCANJE.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()

        ' The binding manager keeps Position within 0 to Count-1, so Siguiente on the last row and
        ' Anterior on the first row leave the position unchanged.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()

        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        ' Buscar_Tabla shows a lookup over CANJE joined with comprobante type and branch. It is
        ' keyed on CODCANJE and displays type number plus canje number, with the date formatted by
        ' SQL Server style 103 (dd/mm/yyyy). The chosen key comes back in Campo_clave_tablas.
        Buscar_Tabla("CANJE C INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL", "RTRIM(S.DESSUCURSAL)", "CODCANJE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMCANJE)", "Buscar Canje", "C.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), C.FECHACANJE,103)", "Fecha", "", "", "", "", "", "", "")


        ' Only a nonzero key loads a record and flags the key list for reload.
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox8.Text = Campo_clave_tablas

            AsignarDataBindsBuscar(CLng(Val(TextBox8.Text)))
            CargarDatos = True
        End If
    End Sub

    Sub VerificarDatos()
        ' Reloads only when flagged, then clears the flag so later navigation reuses the same
        ' dtCodigo.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentCanjes.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        ' This binding supplies the current CODCANJE, which the next lines read to fetch the
        ' matching description row.
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODCANJE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentCanjes.DsRecorrerDescripcion(CLng(Val(TextBox8.Text)))
        ' A key of 0, as when dtCodigo is empty, leaves the remaining controls unbound and the
        ' detail data not loaded.
        If CDbl(Val(TextBox8.Text)) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCANJE"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACANJE"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
            TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
            TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSFERENCIA"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "SUCTRANSFERENCIA"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NROLEVANTE"))
            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADOCANJE"))
            ' ESTADOCANJE is bound into TextBox13 only so it can be read; any nonzero value checks
            ' the box.
            If CDbl(TextBox13.Text) = 0 Then
                CheckBox1.Checked = False
            Else
                CheckBox1.Checked = True
            End If

            ' Called before the quote bindings, as in MonedaCotizacion.
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


            ' Finds the printer in DETPC for the session branch SucCodigo, the record's
            ' comprobante type and this machine. The filter text ends in "AND IP", and IpMaquina
            ' is passed as the value it is matched against.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            ' The bindings are removed once the values are in the controls, so later edits are not
            ' pushed back into dtDescripcion. Each quote text is then passed through TextoSQL.
            LimpiarDatabinds()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            CargarNC()
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AsignarDataBinds except that TextBox8 is not bound to dtCodigo. The key is
    ''' read from TextBox8.Text, which callers set beforehand, and parametro_busqueda is not read.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentCanjes.DsRecorrerDescripcion(CLng(Val(TextBox8.Text)))
        If CDbl(Val(TextBox8.Text)) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCANJE"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACANJE"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

            TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
            TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSFERENCIA"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "SUCTRANSFERENCIA"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NROLEVANTE"))
            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADOCANJE"))
            If CDbl(TextBox13.Text) = 0 Then
                CheckBox1.Checked = False
            Else
                CheckBox1.Checked = True
            End If
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            LimpiarDatabinds()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            CargarNC()
            CargarDetalle()

        End If

    End Sub

    Private Sub MonedaPredeterminada()

        Try
            ' Takes the MONEDA row chosen by PRIORIDAD. If no row exists, Rows(0) throws, and the
            ' Catch shows a message and calls Cancelar, which still asks the user to confirm.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox5.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox5.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label9.Text = dtMoneda.Rows(0)("DESMONEDA")
            ' Quotes are fetched for the currency just set and for the date currently in Fecha1.
            MonedaCotizacion()

        Catch ex As Exception
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try


    End Sub

    Private Sub MonedaCotizacion()
        Try
            DecimalMonedas()
            Dim ds As New DataSet
            ' The quote lookup depends on TextBox5.Tag and Fecha1.FechaCadena, so both must be set
            ' before this call.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox5.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' Binding to the first table of the returned DataSet copies the selling quotes into
            ' the controls. The bindings are cleared right after, leaving only the text.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch ex As Exception
        Finally
            ' Runs whether or not the lookup succeeded. An empty text in either quote prompts the
            ' user to enter a quote for the selected date.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try
    End Sub

End Class
End Namespace
