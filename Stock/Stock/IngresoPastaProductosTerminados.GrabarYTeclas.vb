' Records finished pasta products received against a pasta production order, and drives starting,
' saving, cancelling, deleting and printing that intake, plus keyboard movement between its
' fields. Nuevo prepares the form in one of two modes chosen by the shared control flag: 1 means
' the intake is linked to the order open on PantallaOrdenPasta, otherwise it starts from the
' user's own branch. Grabar validates the header and the dtProduccion lines, inserts through
' sentIngresoDerivadoProducto, reloads the saved record and offers to print it. Cancelar and
' Eliminar both can remove the linked order through EliminarOrden, which works from
' CODORDENPRODUCCION. Grabar clears control after a successful insert, so a later cancel no longer
' deletes the order.
Imports Funcion

Namespace Stock
Partial Public Class IngresoPastaProductosTerminados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the form and then fills the header. When control is 1, the intake branch and voucher
    ''' type are looked up in CONFIGURARCOMPPRODUCCION from the order's branch and voucher tags.
    ''' Provider, order voucher and order number are copied from PantallaOrdenPasta. Otherwise the
    ''' header starts from the logged-in branch SucCodigo.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()

        If control = 1 Then

            sucursalProd = funcion.Validar_Tabla_Sin_Empresa("CODSUCURSALINGRESO", "CONFIGURARCOMPPRODUCCION", "CODSUCURSALORDEN", PantallaOrdenPasta.TextBox2.Tag)
            TextBox8.Text = funcion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalProd, EmpCodigo)
            ' Calling the Validated handler directly, with no sender or args, applies whatever
            ' that handler derives from the typed number, just as if the user had left the field.
            TextBox8_Validated(Nothing, Nothing)
            comprobanteProd = funcion.Validar_Tabla_Sin_Empresa("CODCOMPROBANTEINGRESO", "CONFIGURARCOMPPRODUCCION", "CODCOMPROBANTEORDEN", PantallaOrdenPasta.TextBox3.Tag)
            TextBox3.Text = funcion.Validar_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", comprobanteProd, EmpCodigo)
            TextBox3_Validated(Nothing, Nothing)

            TextBox2.Text = PantallaOrdenPasta.TextBox5.Text
            TextBox2.Tag = PantallaOrdenPasta.TextBox5.Tag
            Label19.Text = PantallaOrdenPasta.Label7.Text
            Fecha1.Text = Now.ToShortDateString

            TextBox7.Text = PantallaOrdenPasta.TextBox3.Text
            TextBox7_Validated(Nothing, Nothing)
            TextBox11.Text = PantallaOrdenPasta.TextBox4.Text
            TextBox11_Validated(Nothing, Nothing)
            ' Kept so that EliminarOrden can find the order to delete if this linked intake is
            ' cancelled or later removed.
            CODORDENPRODUCCION = PantallaOrdenPasta.TextBox1.Text

            ' Shown by Cancelar; in linked mode, answering Yes there also deletes the related
            ' order.
            msjCancelar = "No es posible cancelar la carga de este Ingreso porque ya ha sido grabada una orden relacionada!" + vbNewLine + " ¿Desea eliminar la Orden Relacionada?"
            TxtMoneda3.Focus()
        Else
            TextBox8.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            TextBox8.Tag = SucCodigo
            Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            msjCancelar = "¿Desea cancelar la operación?"
            TextBox8.Focus()
        End If

        Label89.Visible = False
        Label91.Visible = False

        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        Label88.Text = usuario

        ' The caption "&Grabar" is the mode flag Grabar checks before it inserts, so it must be
        ' reset here.
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
    End Sub

    ''' <summary>
    ''' Runs the checks in field order and stops at the first failure, showing a popup and focusing
    ''' the offending field. Only in "&amp;Grabar" mode does it insert. After a successful save, or
    ''' in any other mode, it re-enables the buttons, reloads the record when it was inserted, and
    ''' offers to print.
    ''' </summary>
    Private Sub Grabar()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If
        ' The provider's key lives in the Tag, set by the lookup or copied in Nuevo; the text
        ' alone is not enough to pass.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        Else
            ' A date on or before the current closing date is rejected. The field is also cleared,
            ' so the user must type it again.
            If Not ControlFechaCierre(Fecha1.FechaCadena) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
                Exit Sub
            End If
        End If
        ' An intake without detail lines is refused before anything reaches the database.
        If dtProduccion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            'INSERTA PRODUCTOS TERMINADOS INGRESADOS
            TextBox1.Text = sentIngresoDerivadoProducto.Insertar(UsuCodigo, EmpCodigo, TextBox8.Tag, codSucursalPertenece, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion, IpMaquina)
            ' The insert's return value is the new record code. Val turns an empty or non-numeric
            ' result into 0, so "125" counts as saved and "" or "0" counts as failed.
            If Val(TextBox1.Text) > 0 Then
                Mensaje("Registro guardado correctamente", WinPopup1)
                ' Dropping the linked mode here means a later Cancelar will not delete the
                ' production order that this saved intake now depends on.
                control = 0
            Else
                Mensaje("El registro no se ha guardado", WinPopup1)
                Exit Sub
            End If
        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' In modification mode only the caption is put back to insert mode. After an insert, the
        ' form is rebound to the new code held in TextBox1.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        ' Reached in both modes once saving has succeeded. A failed insert exits earlier and never
        ' prints.
        Imprimir()

    End Sub

    ''' <summary>
    ''' Asks with the message prepared by Nuevo. On Yes in linked mode it deletes the related order
    ''' first, then clears the form and resets control to 0 so the next entry starts unlinked.
    ''' </summary>
    Private Sub Cancelar()
        Dim RetVal
        RetVal = MsgBox(msjCancelar, vbYesNo + vbQuestion, "Ingreso de Producción de Pre-Mezcla para Derivados")
        If RetVal = vbYes Then
            If control = (1) Then
                EliminarOrden()
            End If
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
            control = 0
        End If
    End Sub

    ''' <summary>
    ''' A code of 0 means no saved intake is loaded, so nothing happens. The stored voucher date is
    ''' read back as dd/mm/yyyy text, style 103, with NULL turned into an empty string. It is then
    ''' checked against the closing date before the user is even asked.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim fecha
        fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOMPROBANTE,103),'')", "PRODUCCIONPASTAINGRESOPRODUCTO", "CODINGRESOPROTER", Val(TextBox1.Text), EmpCodigo)
        If Not ControlFechaCierre(fecha) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If
        Dim RetVal
        RetVal = MsgBox("¿Desea eliminar este comprobante?, Se elimanara tambien la Orden de Producción correspondiente", vbYesNo + vbQuestion, "Ingreso de Producción de Pre-Mezcla para Derivados")
        If RetVal = vbYes Then
            ' Deletes the intake first, using the form's current header and detail lines. The
            ' order is removed only if this succeeds, so a failed delete leaves both in place.
            If sentIngresoDerivadoProducto.Eliminar(Val(TextBox1.Text), TextBox4.Text, UsuCodigo, EmpCodigo, TextBox8.Tag, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion) Then
                EliminarOrden()
                Mensaje("Registros eliminados correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads the order's header row and its raw-material table, then passes them to
    ''' sentOrdenProduccion.Eliminar together with the order code. The header table must have at
    ''' least one row, because Rows(0) on an empty table throws.
    ''' </summary>
    Private Sub EliminarOrden()

        Dim dt As New DataTable("MATERIAPRIMA")
        Dim dtDescripcion As New DataTable("DescripcionOrden")

        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(CODORDENPRODUCCION)
        ' These values are passed positionally to Eliminar, so their order must match that call
        ' even where a variable's name and its column differ.
        Dim cod_proveedor As String = dtDescripcion.Rows(0)("NUMPROVEEDOR")
        Dim cod_sucursal As String = dtDescripcion.Rows(0)("CODSUCURSAL")
        Dim cod_comprobante As String = dtDescripcion.Rows(0)("CODCOMPROBANTE")
        Dim cod_numproveedor As String = dtDescripcion.Rows(0)("CODPROVEEDOR")
        Dim fec_recop As String = dtDescripcion.Rows(0)("FECHA")
        Dim obs As String = dtDescripcion.Rows(0)("OBSERVACION")
        Dim cod_moneda As String = dtDescripcion.Rows(0)("CODMONEDA")
        Dim cot1 As String = dtDescripcion.Rows(0)("COTIZACION1")
        Dim cot2 As String = dtDescripcion.Rows(0)("COTIZACION2")

        dt = sentOrdenProduccion.DsRecorrerMateriaPrima(CODORDENPRODUCCION)

        'VENTAS,MATERIA PRIMA
        If sentOrdenProduccion.Eliminar(CODORDENPRODUCCION, cod_proveedor, cod_sucursal, cod_comprobante, cod_numproveedor, fec_recop, obs, cod_moneda, cot1, cot2, Nothing, dt, IpMaquina, UsuCodigo, EmpCodigo) Then
            Mensaje("La Orden de Producción se ha eliminado correctamente", WinPopup1)
        Else
            Mensaje("La Orden de Producción no se ha eliminado", WinPopup1)
        End If

    End Sub

    ''' <summary>
    ''' Printing is skipped, with a notice, when no printer is configured, meaning the name is empty
    ''' or "0". Otherwise, after confirmation, the report is filled from informe.ImpIngresoPasta for
    ''' the saved code, rounded to canDecimalesRedondeo decimals. One uncollated copy is sent, with
    ''' page range 0 to 0 standing for all pages.
    ''' </summary>
    Private Sub Imprimir()
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        Dim RetVal
        RetVal = MsgBox("¿Desea imprimir este comprobante?", vbYesNo + vbQuestion, EmpDescripcion)
        If RetVal = vbYes Then
            Mensaje("Imprimiendo comprobante", WinPopup1)
            reporte = New Reportes.impIngresoProduccionPasta
            reporte.SetDataSource(informe.ImpIngresoPasta(Val(TextBox1.Text), canDecimalesRedondeo))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern in every field handler below: a key not in StringCadena becomes 0 and jumps to
    ''' salir, where it is swallowed. Enter moves to the next field, and '*' opens a lookup, which
    ''' is reachable only if the allowed set contains it.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        If ascii = 13 Then TextBox3.Focus()
        If ascii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' A key of 0 means the lookup closed without a choice, so the field keeps its previous
            ' values.
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it is not typed into the box after the lookup fills it.
            e.Handled = True
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        If ascii = 13 Then TextBox2.Focus()
        If ascii = 42 Then
            ' Handled is set before the lookup because the Exit Sub below leaves the handler
            ' without reaching salir. This still keeps the '*' out of the box when nothing is
            ' chosen.
            e.Handled = True
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = 0 Then Exit Sub
            TextBox3.Tag = Campo_clave_tablas
            TextBox3.Text = Campo_numero_tablas
            Label20.Text = Campo_descripcion_tablas
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        If ascii = 13 Then Fecha1.Focus()
        If ascii = 42 Then
            ' The provider search also shows name, NUMCEDULA and RUC columns. The label is then
            ' rebuilt from the trimmed surname and name instead of the lookup's description.
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' The date box has its own allowed set: digits, '/', '*', backspace, Enter and space.
        ' StringCadena is not used here.
        Dim cad2 As String = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(cad2, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        If ascii = 13 Then TextBox7.Focus()
        ' '*' shows the date control's own message in the popup instead of opening a lookup.
        If ascii = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        ' Enter on an empty order-voucher field skips the order number and jumps to save, or to
        ' new when save is disabled. With a value it moves on to the order number.
        If ascii = 13 Then
            If TextBox7.Text = "" Then
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            Else
                TextBox11.Focus()
            End If
        End If
        If ascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Only digits, '*', Enter and backspace pass, so the order number stays numeric.
        Dim cad2 As String = "0123456789*" & Chr(13) & Chr(8)
        If InStr(cad2, Chr(ascii)) = 0 Then
            ascii = 0 : GoTo salir
        End If
        If ascii = 13 Then
            If TextBox11.Text <> "" Then
                TxtMoneda3.Focus()
            Else
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If ascii = 42 Then
            ' With no order voucher typed, the search covers every voucher type for the current
            ' provider, and the chosen order also fills TextBox7. Otherwise it is limited to that
            ' voucher type. Val of an unset Tag gives 0 in the filter.
            If TextBox7.Text = "" Then
                ' Each result row is one order detail line, showing product code and description,
                ' order date and quantity. Ingresado shows SI when any intake detail row already
                ' points at that order.
                Buscar_Tabla("ORDENPRODUCCIONPASTA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN ORDENPRODUCCIONPASTADETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO",
                                     "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)",
                                     "OP.CODORDENPRODUCCION",
                                     "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))",
                                     "Buscar Orden de Producción de Pastas",
                                     "OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "",
                                     "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha",
                                     "OPD.CANTIDAD", "Cantidad",
                                     "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONPASTAINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado",
                                     "", "", "", "", 0, "100")

                If Campo_clave_tablas <> 0 Then
                    ' The voucher key is read from the chosen order itself. Its number is then
                    ' looked up from that key, so the two fields always agree with the order.
                    TextBox7.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "ORDENPRODUCCIONPASTA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    TextBox7.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(TextBox7.Tag), EmpCodigo)
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONPASTA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                End If
            Else
                Buscar_Tabla("ORDENPRODUCCIONPASTA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN ORDENPRODUCCIONPASTADETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO",
                                             "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)",
                                             "OP.CODORDENPRODUCCION",
                                             "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))",
                                             "Buscar Orden de Producción de Pastas",
                                             "OP.CODCOMPROBANTE = " & Val(TextBox7.Tag) & " AND OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "",
                                             "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha",
                                             "OPD.CANTIDAD", "Cantidad",
                                             "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONPASTAINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado",
                                             "", "", "", "", 0, "100")

                If Campo_clave_tablas <> 0 Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONPASTA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                End If
            End If
            e.Handled = True
        End If
salir:
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' There is no character filter on these amount fields, so the ascii = 0 branch only
        ' catches a NUL character.
        If ascii = 13 Then TxtMoneda4.Focus()
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter on the second amount field is what commits the current line, through
        ' AgregarProduccion.
        If ascii = 13 Then AgregarProduccion()
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move through the same chain as Enter, from branch to voucher type, provider,
    ''' date, order voucher and order number. Up from the branch field wraps to the last amount
    ''' field.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
End Class
End Namespace
