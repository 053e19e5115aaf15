' Handles saving, cancelling and deleting stock adjustment vouchers on this form, along with
' moving through and searching the saved records. Grabar checks the header fields, the closing
' date, the exchange rates and, for production branches, the lot and the chick purchase date. It
' then inserts or modifies through sentAjustesProduccion, depending on the caption of cmdGrabar.
' Eliminar refuses vouchers that are tied to an inventory close, a poultry or hen production, or
' an accounting entry. Each successful operation sets CargarDatos, so the next VerificarDatos call
' reloads dtCodigo before navigation or rebinding.
Imports BD.BaseDato
Imports SentAjustes
Imports SentEmpresa

Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form top to bottom and stops at the first failing check, after showing a
    ''' message and focusing the offending control. Only when every check passes does it insert
    ''' (caption "&amp;Grabar") or modify (any other caption).
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            Textbox4.Focus()
            Exit Sub
        End If

        ' TextBox7, TextBox6 and TextBox3 keep their selected database codes in Tag, so a Tag of 0
        ' means nothing has been picked yet.
        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un concepto", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        ' The date must parse and must also pass ControlFechaCierre, which rejects dates on or
        ' before the current closing; on rejection the date is also blanked.
        If IsDate(Fecha1.FechaCadena) = False Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub

        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        Else
            ' Val returns 0 for non-numeric text as well as for a literal zero, so "abc" is
            ' rejected here just like "0".
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If


        ' The first radio button marks an increase in stock (1); any other choice is a decrease
        ' (0). The same value is passed to the insert, modify and delete calls.
        Dim aumentaStock As Integer

        If RadioButton1.Checked Then
            aumentaStock = 1
        Else
            aumentaStock = 0
        End If

        ' The LinkLabel5 handler runs first whenever both a lot (TextBox5) and Label14 are filled
        ' in, before the production checks below.
        If Me.TextBox5.Text <> "" And Me.Label14.Text <> "" Then
            Call LinkLabel5_LinkClicked(Nothing, Nothing)
        End If

        Dim fech As Date
        Dim codPollito As Long
        Dim fechP As Date
        Dim codPolloP As Long
        Dim minFech As Date


        ' A production branch gets two parallel paths. When Es_sucursalProduccion returns 0, the
        ' PRODUCCIONPOLLO tables are used; when it returns 1 or more, the PRODUCCIONGALLINA tables
        ' are used. Either way, the production is looked up by lot, or by a null lot when Label14
        ' is empty.
        If actualizarProduccion And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) = 0 Then
            fech = Fecha1.FechaDate
            If Me.Label14.Text.Length <> 0 Then
                codPollito = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & Me.TextBox5.Tag & " AND CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            Else
                Mensaje("ATENCIÓN no tiene cargado lote.")
                codPollito = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            End If

            ' Finds the earliest detail date of this production that comes from a purchase or a
            ' transfer, formatted dd/mm/yyyy (style 103). A production with no such rows falls
            ' back to 01/01/1999, so any realistic voucher date passes.
            minFech = funcion.Descripcion_Tabla("CONVERT (VARCHAR(20),isnull(MIN(FECHA),'01/01/1999'), 103)", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codPollito & " AND (CODCOMPRA IS NOT NULL OR CODTRANSFERENCIA IS NOT NULL) AND CODPRODUCTO = " & CODPOLLITO & " ---", CODPOLLITO, EmpCodigo)

            ' Example: if the first chick purchase of the production was on a certain day, a
            ' mortality voucher dated the day before is refused, and the message shows that
            ' purchase date.
            If fech < minFech Then
                MsgBox("La fecha de mortandad es menor a la fecha de compra de pollitos en la producción" + vbNewLine + "La fecha de compra es " + minFech.ToShortDateString, vbInformation, "Ajuste")
                Fecha1.Focus()
                Exit Sub
            End If

            If TextBox5.Text.Trim = "" Then
                MsgBox("Ingrese un Lote", vbInformation, "Ajuste")
                TextBox5.Focus()
                Exit Sub
            End If

        ElseIf actualizarProduccion And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 Then

            fechP = Fecha1.FechaDate
            If Me.Label14.Text.Length <> 0 Then
                codPolloP = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE = " & Me.TextBox5.Tag & " AND CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            Else
                Mensaje("ATENCIÓN no tiene cargado lote.")
                codPolloP = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE IS NULL AND CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)

            End If

            minFech = funcion.Descripcion_Tabla("CONVERT (VARCHAR(20),isnull(MIN(FECHA),'01/01/1999'), 103)", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codPolloP & " AND (CODCOMPRA IS NOT NULL OR CODTRANSFERENCIA IS NOT NULL) AND CODPRODUCTO = " & CODPOLLO & " ---", CODPOLLITO, EmpCodigo)

            If fechP < minFech Then
                MsgBox("La fecha de mortandad es menor a la fecha de compra de pollitos en la producción" + vbNewLine + "La fecha de compra es " + minFech.ToShortDateString, vbInformation, "Ajuste")
                Fecha1.Focus()
                Exit Sub
            End If


            If TextBox5.Text.Trim = "" Then
                MsgBox("Ingrese un Lote", vbInformation, "Ajuste")
                TextBox5.Focus()
                Exit Sub
            End If

        End If

        'control de fecha de ultimo inventario
        Dim fechaInventario As String

        ' Checks each detail row for a later inventory of the same product in the branch and lot.
        ' Any result other than "0" means an inventory dated after the voucher exists. The loop
        ' then warns once and stops checking, and saving continues below.
        For i = 0 To detAjustes.Rows.Count - 1

            If Me.Label14.Text.Length > 0 Then
                fechaInventario = funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox2.Tag) & " AND CODSUCLOTE = " & TextBox5.Tag & " AND CODPRODUCTO = " & detAjustes.Rows(i)("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Fecha1.FechaCadena & "' -- ", Fecha1.FechaCadena, EmpCodigo)
            Else
                fechaInventario = funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox2.Tag) & " AND CODSUCLOTE IS NULL AND CODPRODUCTO = " & detAjustes.Rows(i)("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Fecha1.FechaCadena & "' -- ", Fecha1.FechaCadena, EmpCodigo)
            End If

            If fechaInventario <> "0" Then
                MsgBox("Existe un producto con fecha de ultimo inventario posterior a la fecha del comprobante, favor contacte con un administrador.", vbInformation, " Advertencia  " & EmpDescripcion)
                Exit For
            End If

        Next

        If cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new CODAJUSTE, which is shown in TextBox1; a value of 0 signals
            ' that nothing was stored.
            TextBox1.Text = sentAjustesProduccion.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, aumentaStock, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina, actualizarProduccion, CODPOLLITO, CODPOLLO, TextBox5.Tag)
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            ' Re-reads the number that was actually stored. If it differs from the typed number,
            ' the form takes the stored one and reports it to the user.
            Textbox4.Tag = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
            If Textbox4.Text <> Textbox4.Tag Then

                Textbox4.Text = Textbox4.Tag
                Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)

            Else

                Mensaje("Registro grabado correctamente", WinPopup1)

            End If

        Else
            If sentAjustesProduccion.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, aumentaStock, TxtMoneda12.TxtMonedaBase, detAjustes) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente", WinPopup1)
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Setting CargarDatos makes the next VerificarDatos reload the navigation list, so the new
        ' or changed voucher appears in it.
        CargarDatos = True
        ' After a modification the caption goes back to insert mode; after an insert the form
        ' rebinds to the record just created.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call AsignarDataBindsBuscar(TextBox1.Text)
        End If

    End Sub

    ''' <summary>
    ''' Runs only after the user confirms. It clears the form, restores the buttons and forces a
    ''' reload of the navigation list.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Call Limpiar()
            Call HabilitarBotones()
            CargarDatos = True
            Call verificardatos()
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs its refusal checks in order before asking for confirmation. The voucher must exist
    ''' (TextBox1 not 0), must not come from an inventory close (ESTADO = 1), must be dated after
    ''' the closing, must not be used in a poultry or hen production, and must have no accounting
    ''' entry.
    ''' </summary>
    Private Sub Eliminar()
        Dim Fecha As Object
        Dim aumentaStock As Integer

        If Val(TextBox1.Text) = 0 Then Exit Sub

        If funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "ESTADO = 1 AND CODAJUSTE", Val(Me.TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este ajuste no se puede eliminar porque fue generado por CIERRE de Inventario", WinPopup1)
            Exit Sub
        End If

        ' The stored FECHAAJUSTE is checked rather than the date shown on screen, so editing the
        ' date field cannot get around the closing check.
        Fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAAJUSTE,103),'')", "AJUSTE", "CODAJUSTE", Val(Me.TextBox1.Text), EmpCodigo)
        If ControlFechaCierre(Fecha) = False Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If

        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODAJUSTE", Val(Me.TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este ajuste no se puede eliminar porque forma parte de una Producción de Pollos", WinPopup1)
            Exit Sub
        End If
        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODAJUSTE", Val(Me.TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este ajuste no se puede eliminar porque forma parte de una Producción de Gallos y gallinas ponedoras", WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODAJUSTE", "MOVIASIENTOMOVI WHERE CODAJUSTE = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If

        ' The direction of the adjustment is passed so that Eliminar can undo the stock movement
        ' of the deleted voucher.
        If RadioButton1.Checked Then
            aumentaStock = 1
        Else
            aumentaStock = 0
        End If

        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            ' On success the form is cleared, the list is reloaded and the detail grid is emptied.
            ' On failure the displayed voucher is left as it was.
            If sentAjustesProduccion.Eliminar(CLng(Val(TextBox1.Text)), CLng(Val(TextBox2.Tag)), detAjustes, aumentaStock, EmpCodigo, CLng(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, CLng(TextBox6.Tag), UsuCodigo, Textbox4.Text, TextBox5.Tag) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Call Limpiar()
                CargarDatos = True
                Call verificardatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)

            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation method first calls VerificarDatos, so a pending reload happens before the
    ''' position changes. AsignarDataBinds then shows the record at the new position.
    ''' </summary>
    Public Sub Primero()
        Call verificardatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        Call verificardatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        Call verificardatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        Call verificardatos()
        ' Moves to the last row, which is Count - 1 of the binding manager over dtCodigo.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()

        ' Opens the shared search over AJUSTE joined with voucher type, concept and branch,
        ' filtered by company. It adds columns for type (MAS/MENOS from TIPOAJUSTE), date, branch,
        ' and whether the adjustment appears in a poultry production detail.
        Call MdBuscador.Buscar_Tabla("AJUSTE A " & _
                                     "INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                                     "INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO " & _
                                     "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL" _
                                     , "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE) + ' - ' + RTRIM(C.DESCONCEPTO)" _
                                     , "CODAJUSTE", "RTRIM(NUMAJUSTE)", "Buscar Ajuste", "A.CODEMPRESA = ", _
                                     "", "", "(CASE WHEN TIPOAJUSTE = 0 THEN 'MENOS (-)' ELSE 'MAS (+)' END)", "Tipo", _
                                     "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", _
                                     "(CASE (SELECT COUNT(*) FROM PRODUCCIONPOLLODETALLE PD WHERE PD.CODAJUSTE = A.CODAJUSTE) WHEN 0 THEN 'No' ELSE 'Si' END)", "Producción", _
                                     "")
        ' A key of "0" means the search was closed without choosing a voucher, so the form is left
        ' unchanged.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            Me.TextBox1.Text = MdBuscador.Campo_clave_tablas
            Call AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo for the company only when CargarDatos is set, then clears the flag, so
    ''' repeated navigation does not hit the database each time.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustesProduccion.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
