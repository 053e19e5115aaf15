' Saves, cancels, deletes and browses stock adjustment vouchers on the AjustesNuevo form. Grabar
' checks the header fields, then checks each detail row against the card, ESN and SIM serial
' tables, and then calls sentAjustes to insert or modify; the save button's caption decides which.
' The CargarDatos flag links the methods: saving, cancelling and deleting set it, and
' VerificarDatos reloads the list of adjustment codes only when it is set. Navigation moves the
' position in that list, and AsignarDataBinds then fills the header, user, totals and detail
' panels for the current code.
Imports SentAjustes.Ajustes
Imports BD.BD

Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "
#End Region

    ''' <summary>
    ''' Runs every check in order and stops at the first failure. It shows a message, then moves
    ''' focus to the offending control or selects the offending grid row. Nothing is written until
    ''' all checks pass.
    ''' </summary>
    Private Sub Grabar()
        Dim vi As Long
        Dim cantidad As Decimal
        ' A Tag of 0 means no concept was picked. The Tag carries the code (it is bound to
        ' CODCONCEPTO), while the Text shows only the visible number.
        If TextBox7.Tag = 0 Then
            Principal.Mensaje("Debe cargar un concepto", WinPopup1)
            TextBox7.Focus() : Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Principal.Mensaje("No ha seleccionado una moneda para este Comprobante", WinPopup1)
            TextBox6.Focus() : Exit Sub
        End If

        If (TextBox8.Text = "") Then
            Principal.Mensaje("No ha ingresado la observación del ajuste", WinPopup1)
            TextBox8.Focus() : Exit Sub
        End If

        If (Fecha2.Text = "") Then
            Principal.Mensaje("Ingrese la fecha de vencimiento", WinPopup1)
            Fecha2.Focus() : Exit Sub
        End If

        ' Both quotations must be present and non-zero. Val reads only a leading number, so
        ' non-numeric text counts as 0 and is rejected.
        If TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus() : Exit Sub

        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus() : Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus() : Exit Sub

        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus() : Exit Sub
        End If

        ' Rejects the voucher when neither adjustment type button is checked.
        If RadioButton1.Checked = False Then
            If RadioButton2.Checked = False Then
                Principal.Mensaje("Seleccione al tipo de ajuste", WinPopup1)
                RadioButton1.Focus() : Exit Sub
            End If
        End If

        If (detAjustes.Rows.Count = 0) Then
            Principal.Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus() : Exit Sub
        End If


        ' TextBox13 carries the adjustment type sent to Insertar and Modificar: 1 when
        ' RadioButton1 is checked, 0 otherwise. It is bound to TIPOAJUSTE when a stored record is
        ' shown.
        If RadioButton1.Checked = True Then
            TextBox13.Text = 1
        Else
            TextBox13.Text = 0
        End If


        ' This first pass only checks presence: each card-line product other than CARGAEXPRES
        ' needs at least one row in detTarjetas. The row filter is cleared on every path so later
        ' code sees all rows again.
        For vi = 0 To detAjustes.Rows.Count - 1
            If detAjustes.Rows(vi).Item("CodLinea") = TARJETAS And detAjustes.Rows(vi).Item("CodProducto") <> CARGAEXPRES Then
                detTarjetas.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(vi).Item("CodProducto")
                If detTarjetas.DefaultView.Count = 0 Then
                    Principal.Mensaje("El Producto " & detAjustes.Rows(vi).Item("Descripcion") & " es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..", WinPopup1)
                    dgDetalle.Select(vi) : detTarjetas.DefaultView.RowFilter = "" : Exit Sub
                End If
                detTarjetas.DefaultView.RowFilter = ""
            End If
        Next
        ' Each ESN-line product needs at least one row in detDsn; the filter is reset before
        ' leaving either way.
        For vi = 0 To detAjustes.Rows.Count - 1
            If detAjustes.Rows(vi).Item("CodLinea") = ESN Then
                detDsn.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(vi).Item("CodProducto")
                If detDsn.DefaultView.Count = 0 Then
                    Principal.Mensaje("El Producto " & detAjustes.Rows(vi).Item("Descripcion") & " es de la Linea Aparatos y no Tiene Detalle de ESN Cargado..", WinPopup1)
                    detDsn.DefaultView.RowFilter = "" : dgDetalle.Select(vi) : Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next
        ' Each SIMCARD-line product needs at least one row in detSimcard; the filter is reset
        ' before leaving either way.
        For vi = 0 To detAjustes.Rows.Count - 1
            If detAjustes.Rows(vi).Item("CodLinea") = SIMCARD Then
                detSimcard.DefaultView.RowFilter = "CodProducto = " & detAjustes.Rows(vi).Item("CodProducto")
                If detSimcard.DefaultView.Count = 0 Then
                    Principal.Mensaje("El Producto " & detAjustes.Rows(vi).Item("Descripcion") & " es de la Linea SIMCARD y no Tiene Detalle de Números", WinPopup1)
                    detSimcard.DefaultView.RowFilter = "" : dgDetalle.Select(vi) : Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next


        ' This second pass checks quantities for card lines. It sums Cantidad over every
        ' detTarjetas row with the same product, because one product can have several card rows.
        ' Example: rows of 100 and 50 for one product give 150, which must equal the detail
        ' Cantidad of 150.
        For vi = 0 To detAjustes.Rows.Count - 1
            Dim cantidadrecepcion As Decimal
            cantidadrecepcion = 0
            If detAjustes.Rows(vi).Item("CodLinea") = TARJETAS And detAjustes.Rows(vi).Item("CodProducto") <> CARGAEXPRES Then
                For i As Long = 0 To detTarjetas.Rows.Count - 1
                    If detTarjetas.Rows(i).Item("CodProducto") = detAjustes.Rows(vi).Item("CodProducto") Then
                        cantidadrecepcion = cantidadrecepcion + detTarjetas.Rows(i).Item("Cantidad")
                    End If
                Next
                If IsDBNull(cantidadrecepcion) Then
                    cantidadrecepcion = 0
                End If
                If cantidadrecepcion <> detAjustes.Rows(vi).Item("Cantidad") Then
                    Principal.Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    dgDetalle.Select(vi) : Exit Sub
                End If
            End If
        Next


        For vi = 0 To detAjustes.Rows.Count - 1
            Dim cantidadrecepcion As Decimal
            cantidadrecepcion = 0

            If detAjustes.Rows(vi).Item("CodLinea") = ESN Then

                detDsn.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(vi).Item("CodProducto")

                ' For ESN lines each serial is its own row, so the filtered row count is compared
                ' with the detail quantity. Three rows for a detail with Cantidad 3 passes; two
                ' rows fails.
                If detDsn.DefaultView.Count <> detAjustes.Rows(vi).Item("Cantidad") Then
                    Principal.Mensaje("Cantidad de ESN cargados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(vi) : Exit Sub
                End If
                detDsn.DefaultView.RowFilter = ""
            End If
        Next

        ' controlar cantidad 


        For vi = 0 To detAjustes.Rows.Count - 1
            Dim cantidadrecepcion As Decimal
            cantidadrecepcion = 0

            ' SIM lines use the same rule, one detSimcard row per unit of the detail quantity.
            If detAjustes.Rows(vi).Item("CodLinea") = SIMCARD Then

                detSimcard.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(vi).Item("CodProducto")

                If detSimcard.DefaultView.Count <> detAjustes.Rows(vi).Item("Cantidad") Then
                    Principal.Mensaje("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Ajuste...", WinPopup1)
                    detSimcard.DefaultView.RowFilter = ""
                    dgDetalle.Select(vi) : Exit Sub
                End If
                detSimcard.DefaultView.RowFilter = ""
            End If
        Next
        ' The caption decides the mode: "&Grabar" inserts a new voucher, and any other caption
        ' modifies the voucher whose code is in TextBox1.
        If cmdGrabar.Text = "&Grabar" Then
            ' A new voucher needs a configured period, and "0" in either bound means none is set.
            ' A Fecha1 outside the bounds is reset to today and the save is rejected.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHA = Fecha1.Text
                If (FECHA < FechaPeriodo1) Or (FECHA > FechaPeriodo2) Then
                    Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus() : Exit Sub
                End If
            Else
                Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                TextBox2.Focus() : Exit Sub
            End If

            ' Insertar receives the header, the detail table, the three serial tables and the
            ' machine IP. It returns the new adjustment code, and 0 means the insert failed.
            TextBox1.Text = sentAjustes.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina, detDsn, detSimcard, detTarjetas, Fecha2.FechaCadena, TextBox8.Text.Trim)
            If TextBox1.Text = 0 Then Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1) : Exit Sub
            ' The stored voucher number is read back by the new code because it can differ from
            ' the number typed in Textbox4. When it differs, the user is told the number actually
            ' stored.
            numero = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
            If numero <> Textbox4.Text Then
                Principal.Mensaje("Registro grabado con Numero de Comprobante: " & numero, WinPopup1)
            Else
                Principal.Mensaje("Registro grabado correctamente", WinPopup1)
            End If

        Else
            ' Modificar receives the existing code with the header and detail table, but not the
            ' serial tables or the machine IP.
            If sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox13.Text, TxtMoneda12.TxtMonedaBase, detAjustes, Fecha2.FechaCadena, TextBox8.Text.Trim) = False Then Principal.Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1) : Exit Sub
            Principal.Mensaje("Registro modificado correctamente", WinPopup1)

        End If
        ' Setting CargarDatos makes the next VerificarDatos reload the code list, so a newly
        ' inserted voucher shows up in navigation.
        HabilitarBotones() : Me.cmdNuevo.Focus() : CargarDatos = True
        ' After an edit the caption goes back to "&Grabar". After an insert the form rebinds to
        ' the saved voucher by its new code, with detail loading on, before printing.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            actualizaDetalle = False
            actualizaDetalle = True
            HabilitarShow()
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' Asks for confirmation first; answering No leaves everything as it was.
    ''' </summary>
    Private Sub Cancelar()
        Dim Result As Windows.Forms.DialogResult
        Result = MsgBox("¿Esta seguro de cancelar la carga del Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes")
        If Result = DialogResult.No Then Exit Sub
        Principal.Mensaje("Operación Cancelada....", WinPopup1)
        ' CargarDatos is set before VerificarDatos, which forces an immediate reload of the code
        ' list and a rebind to the current record.
        Limpiar() : HabilitarBotones() : CargarDatos = True : VerificarDatos() : Me.cmdNuevo.Focus()
        HabilitarShow()
    End Sub

    Private Sub Eliminar()
        Dim Result As Windows.Forms.DialogResult
        ' With no voucher code loaded there is nothing to delete.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        ' A voucher cannot be deleted once any of its active items carries a sale code. TPY, SIM
        ' and equipment stock are checked in that order, and only the first table with such an
        ' item is reported. A positive result from Maximo counts as a match.
        If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Principal.Mensaje("El ajuste contiene algunos TPY`S que ya fueron Facturados...", WinPopup1)
        ElseIf funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Principal.Mensaje("El ajuste contiene algunos Simcard que ya fueron Facturados...", WinPopup1)
        ElseIf funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODAJUSTE = " & Val(TextBox1.Text) & " AND CODVENTA IS NOT NULL") > 0 Then
            Principal.Mensaje("El ajuste contiene algunos Equipos que ya fueron Facturados...", WinPopup1)
        Else
            Result = MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes")
            If Result = DialogResult.Yes Then
                ' eliminar receives the code together with the header values and the detail table.
                ' On success the form is cleared, the code list is reloaded and the detail is
                ' emptied.
                If sentAjustes.eliminar(Val(TextBox1.Text), Val(TextBox2.Tag), detAjustes, Val(TextBox13.Text), EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) = True Then
                    Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                    Limpiar() : CargarDatos = True : VerificarDatos() : Me.limpiarDetalle()

                Else : Principal.Mensaje("El registro no se ha eliminado", WinPopup1)

                End If
            End If
        End If
        ' Focus returns to the New button whether the delete ran, was refused or was declined.
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method first reloads the code list if it is flagged. It then moves the
    ''' binding position on dtCodigo and rebinds the form to the record at that position.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager keeps Position inside the list, so moving past either end leaves the
        ' current record in place.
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

    ''' <summary>
    ''' Reloads only when CargarDatos is set. It replaces dtCodigo with a fresh table, binds the
    ''' form to it and clears the flag, so repeated navigation does not query again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo) : AsignarDataBinds() : CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every field for the record at the current position in dtCodigo. The header comes
    ''' from a per-code query, and the detail and serial panels are filled afterwards.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The code binding must come first, because its Text supplies the code used to fetch
        ' dtDescripcion on the next step.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODAJUSTE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo).Tables(0)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENCIMIENTO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox41.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        Dim nivelCuenta As String
        ' The voucher's user is shown as the user name followed by the level text.
        nivelCuenta = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox41.Tag, EmpCodigo)
        ' The level text is picked from the voucher user's level: 1 Administrador, 2 Supervisor,
        ' any other value Operador.
        If Val(nivelCuenta) = 1 Then
            nivelCuenta = "Administrador"
        ElseIf Val(nivelCuenta) = 2 Then
            nivelCuenta = "Supervisor"
        Else
            nivelCuenta = "Operador"
        End If
        TextBox41.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox41.Tag, EmpCodigo) & " - " & nivelCuenta.ToCharArray

        ' DecimalMoneda runs before the quotation and total fields are bound.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOAJUSTE"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOSTOAJUSTE"))
        ' The clearing steps run again once every field is filled, and only then do the currency
        ' fields pass their current text through TextoSQL.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' Detail rows are reloaded only when actualizaDetalle is set; Grabar sets it after an
        ' insert.
        If actualizaDetalle = True Then
            CargarDetalle()
        End If

        ' A stored voucher's adjustment type cannot be changed from the radio buttons; TextBox13
        ' holds the stored TIPOAJUSTE instead.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()

        ' The serial panels and generated ranges load last, after the header code and detail for
        ' this record are in place.
        CargarRangoGenerados()

    End Sub

End Class
End Namespace
