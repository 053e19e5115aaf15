' Handles saving, cancelling, deleting, browsing and searching purchase returns on this form,
' working through the shared `sentDevolucion` object. `Grabar` checks the header fields in a fixed
' order, inserts the return with its detail, then calls `Aplicacion`. If `Aplicacion` fails, it
' deletes the row it just inserted. Browsing and searching fill the header controls from
' `dtDescripcion` through temporary data bindings, then reload the detail. `CargarDatos` links the
' two sides: saving, cancelling, deleting and searching set it to True, so the next
' `VerificarDatos` call re-reads the list of return codes before moving the position.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports BD.Funcion
Imports Funcion.Funcion.ClasificacionIva.TipoComprobante
Namespace Stock
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object used for every insert, delete and read in this file.
    ''' </summary>
    Dim sentDevolucion As SentDevolucionCompra.DevolucionCompra
    ''' <summary>
    ''' When True, the next `VerificarDatos` call re-reads `dtCodigo` from the database and then
    ''' sets this back to False.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' Reset to 0 when a modification is cancelled.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' When this equals 110, `Grabar` requires a linked invoice and a 13-character number before
    ''' any other check.
    ''' </summary>
    Dim tipocomproset As Long

    Private Sub Grabar()
        ' `And` is not short-circuit, but both sides are cheap property reads, so this has no
        ' effect here.
        If (tipocomproset = 110 And TextBox8.Text.Length = 0) Then
            MsgBox("El comprobante " & Label20.Text & " requiere de una Factura asociada.!!")
            TextBox8.Focus()
        ElseIf (tipocomproset = 110 And Not TextBox7.Text.Length = 13) Then
            MsgBox("El numero de Comprobante no tiene la longitud requerida. Ingrese los 13 digitos.!!!", MsgBoxStyle.Critical, "ATENCIÓN")
            TextBox7.Focus()
        Else
            ' Looks for an existing `DEVOLUCIONCOMPRA` row with the same timbrado, comprobante and
            ' number, doubling quotes in the timbrado for the SQL literal. This `If` is separate
            ' from the chain below. Clearing `TextBox4` on a match still blocks the save, because
            ' either an earlier check fails or the empty-number check does.
            If (funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCIONCOMPRA", "NROTIMBRADO = '" & txtNroTimbrado.Text.Trim.Replace("'", "''") & "' AND CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMDEVOLUCION", (TextBox4.Text), EmpCodigo) > 0) Then
                Mensaje("El número ingresado pertenece a otra devolución", WinPopup1)
                TextBox4.Text = ""
                TextBox4.Focus()
            End If
            If TextBox2.Text = "" Then
                Mensaje("Ingrese un Proveedor")
                TextBox2.Focus()
            ElseIf TextBox7.Text.Trim = "" Then
                Mensaje("Ingrese una Factura de Compra")
                TextBox7.Focus()
            ElseIf Not txtNroTimbrado.Text.Trim.Length = 8 Then
                Mensaje("El timbrado debe poseer 8 dígitos")
                txtNroTimbrado.Focus()
            ElseIf TextBox3.Text = "" Then
                Mensaje("Ingrese un Comprobante", WinPopup1)
                TextBox3.Focus()
            ElseIf TextBox4.Text = "" Then
                Mensaje("Ingrese un Número", WinPopup1)
                TextBox4.Focus()
            ElseIf Not IsDate(Fecha1.FechaCadena) Then
                Mensaje("Ingrese una fecha", WinPopup1)
                Fecha1.Focus()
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
            ElseIf detDevolucion.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                TextBox9.Focus()
            Else
                ' Runs only after every check above has passed, immediately before the insert.
                ParametrosContables()
                ' Only the "&Grabar" caption inserts. With "&Grabar Mod." this block is skipped
                ' and only the form reset below runs.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    ' The new return code comes back as text into `TextBox1`, and "0" means the
                    ' insert failed. Most amounts are sent as `TxtMonedaBase` values, but
                    ' `TxtMoneda8` and `TxtMoneda11` pass their `Tag` instead.
                    TextBox1.Text = sentDevolucion.insertar(TextBox6.Tag, Stock.Principal.UsuCodigo, Stock.Principal.EmpCodigo, TextBox11.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text.Trim, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, TxtMoneda17.TxtMonedaBase, detDevolucion, Stock.Principal.IpMaquina, txtNroTimbrado.Text, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS)
                    If (TextBox1.Text = "0") Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                        Exit Sub
                    Else
                        ' `Aplicacion` must succeed for the save to stand. Otherwise the row just
                        ' inserted is deleted using the code now in `TextBox1`, so a failed save
                        ' leaves no record behind.
                        If (Aplicacion()) Then
                            Mensaje("Registro grabado correctamente", WinPopup1)
                        Else
                            sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, UsuCodigo, EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text)
                            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached after a successful insert or on the "&Grabar Mod." path. `CargarDatos`
                ' is set so the next navigation reloads the code list, including the new return.
                HabilitarBotones()
                Me.cmdNuevo.Focus()
                CargarDatos = True
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
                TextBox7.ReadOnly = False
                TextBox8.ReadOnly = False
                ' In modification mode only the caption is restored. A new record is reloaded from
                ' the database by its new code; the text converts implicitly to the `Long`
                ' parameter.
                If Me.cmdGrabar.Text = "&Grabar Mod." Then
                    Me.cmdGrabar.Text = "&Grabar"
                Else
                    AsignarDataBindsBuscar(TextBox1.Text)
                End If
                Nuevo()
            End If
        End If
    End Sub

    Private Sub Cancelar()
        ' Nothing changes unless the user answers Yes.
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' Cancelling a modification keeps the loaded record, resets `Linea` and
            ' `EstadoDetalle`, and unselects the grid row. The empty `Catch` covers the case where
            ' the grid has no current row to unselect.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
            Else
                ' Cancelling a new record clears the header and detail. `CargarDatos` was set to
                ' True just above, so `VerificarDatos` reloads the list and binds the current
                ' return again.
                Limpiar()
                LimpiarDetalle()
                VerificarDatos()
            End If
            TextBox7.ReadOnly = False
            TextBox8.ReadOnly = False
        End If
    End Sub

    Private Sub Eliminar()
        ' With no return loaded there is nothing to delete.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' Blocks deletion while any `PAGANZAS` row matches this return's comprobante, number and
        ' provider. The text is quote-doubled and the tags go through `Val`, so an empty tag
        ' becomes 0.
        If funcion.Maximo("CODPAGANZAS", "PAGANZAS WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMCOMPROBANTE = '" & TextBox4.Text.Replace("'", "''") & "' AND CODPROVEEDOR = " & Val(TextBox2.Tag) & " ") > 0 Then
            Mensaje("Esta Devolución no se puede eliminar " & vbCrLf & "porque tiene Nota de Crédito en cuenta corriente.", WinPopup1)
        Else
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Presupuesto") = MsgBoxResult.Yes Then
                ' `eliminar` reports success as a Boolean and receives the same header values and
                ' detail table that `Grabar` uses to undo a failed save.
                If sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, Stock.Principal.UsuCodigo, Stock.Principal.EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text) Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    Limpiar()
                    ' The flag is set before `VerificarDatos`, so the reloaded list no longer
                    ' contains the deleted code.
                    CargarDatos = True
                    VerificarDatos()
                    LimpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Public Sub Primero()
        VerificarDatos()
        ' `VerificarDatos` runs first, so the new position applies to the refreshed table and not
        ' to a stale one.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The `CurrencyManager` clamps the position to the table bounds, so calling this on the
        ' last row leaves the position on that row.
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
        ' Count minus one is the last row; for example, 5 returns give position 4.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        ' Opens a search over returns joined to their comprobante type and provider, filtered by
        ' company. The displayed text is the type number, the return number and the provider name,
        ' with the date as an extra column.
        Buscar_Tabla("DEVOLUCIONCOMPRA D INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(D.NUMDEVOLUCION) + ' - ' + LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "D.CODDEVOLUCION", "RTRIM(D.NUMDEVOLUCION)", "Buscar Devolución", "D.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "", "", "")
        ' `Campo_clave_tablas` holds the chosen code, and 0 is treated as no selection, leaving
        ' the form unchanged.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        ' The query runs only when the flag is set. It then clears the flag, so repeated
        ' navigation reuses the loaded codes.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentDevolucion.DsRecorrerCodigo(Stock.Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' `TextBox1` takes the code of the row at the current `BindingContext` position. That code
        ' drives the description query below.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODDEVOLUCION"))
        ' An empty code table leaves every other control unbound and skips the detail reload.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        dtDescripcion.Rows.Clear()
        ' Fetches the full header for this single return; every binding below reads from this
        ' table.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        txtNroTimbrado.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))
        ' Called after the currency fields are bound and before any amount is bound, so the
        ' currency is already in the controls when it runs.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "NUMCOMPROBANTECOMPRA"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODCOMPROBANTECOMPRA"))
        Label23.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "DESCOMPROBANTECOMPRA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "NUMCOMPRA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODCOMPRA"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        ' The clearing calls from the start run again once every control has received its value,
        ' so no binding stays attached while the user edits or moves on.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is passed its own current text, including `TxtMoneda9` and
        ' `TxtMoneda17`, which get no binding here.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        ' The detail grid is reloaded last, after the header holds the new return's values.
        CargarDetalle(0)
    End Sub

    ''' <summary>
    ''' Unlike `AsignarDataBinds`, this does not bind `TextBox1` to `dtCodigo`. It reads the code
    ''' already in `TextBox1`, so callers such as `Buscar` and `Grabar` set it first.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        ' The query runs before the empty-code check below. With an empty `TextBox1`, `Val` gives
        ' 0 for this call.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        txtNroTimbrado.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' Same order as in `AsignarDataBinds`: currency first, then `DecimalMoneda`, then the
        ' amounts.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "NUMCOMPROBANTECOMPRA"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODCOMPROBANTECOMPRA"))
        Label23.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "DESCOMPROBANTECOMPRA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "NUMCOMPRA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODCOMPRA"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        ' Bindings are cleared again once the values are in place, as in `AsignarDataBinds`.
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
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        ' The detail for the found return is loaded after the header is filled.
        CargarDetalle(0)
    End Sub

End Class
End Namespace
