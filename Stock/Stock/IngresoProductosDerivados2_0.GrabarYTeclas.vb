' Records the stock entry of products made from a derived-product production order, and lets the
' form's header fields be filled from the keyboard. Grabar checks the header fields in a fixed
' order. It then inserts the header with the dtProduccion detail rows through
' sentIngresoDerivadoProducto, reloads the saved record and offers to print it. Eliminar checks
' the stored date against the closing date before asking to delete. The KeyPress handlers filter
' keys, move focus on Enter and open a lookup on '*', which stores the key in Tag and the visible
' number in Text. The KeyDown handlers link the fields in a ring for Up and Down.
' TextBox8_Validated sets codSucursalPertenece, which Insertar receives.
Imports System.Data

Namespace Stock
Partial Public Class IngresoProductosDerivados2_0
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha

    ''' <summary>
    ''' Data access object that both Insertar and Eliminar go through.
    ''' </summary>
    Dim sentIngresoDerivadoProducto As SentIngresoDerivadosProductosTerminados.IngresoDerivadosProductosTerminados
    ''' <summary>
    ''' Detail lines of the comprobante; Insertar and Eliminar receive them, and Grabar refuses to
    ''' save while the table has no rows.
    ''' </summary>
    Dim dtProduccion As DataTable
    ''' <summary>
    ''' Set to True after a save, a cancel and a delete.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' Decimal count passed to the print query in Imprimir.
    ''' </summary>
    Dim canDecimalesRedondeo As Integer
    ''' <summary>
    ''' Branch recorded as owner of the movement; TextBox8_Validated resolves it to the branch's
    ''' parent, or to the branch itself when it has none.
    ''' </summary>
    Private codSucursalPertenece As Long
#Region "Funciones Privadas"
    ''' <summary>
    ''' Each failed check shows a popup, puts focus on the offending field and leaves without
    ''' touching the database; the first failing check wins. The provider is tested by Tag rather
    ''' than Text because the lookup and validation store its key in Tag.
    ''' </summary>
    Private Sub Grabar()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal" _
                    , WinPopup1)
            TextBox8.Focus()
            Exit Sub
        ElseIf TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor" _
                    , WinPopup1)
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante" _
                    , WinPopup1)
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante" _
                    , WinPopup1)
            TextBox4.Focus()
            Exit Sub
        ElseIf Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha" _
                    , WinPopup1)
            Fecha1.Focus()
            Exit Sub
        ElseIf Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual" _
                    , WinPopup1)
            ' The rejected date is cleared so the user must type a new one rather than resubmit
            ' the old value.
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        ElseIf dtProduccion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle " _
                    , WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        ' Only the "&Grabar" caption inserts. With "&Grabar Mod." no database call is made, and
        ' the code below just resets the screen and restores the caption.
        If cmdGrabar.Text = "&Grabar" Then 'grabamos la transaccion  
            ' Header values are the keys kept in each field's Tag, not the visible numbers; the
            ' returned code of the new record lands in TextBox1.
            TextBox1.Text = sentIngresoDerivadoProducto.Insertar(UsuCodigo, EmpCodigo, TextBox8.Tag, codSucursalPertenece, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion, IpMaquina)

            ' Val turns an empty or non-numeric return into 0, so any result that is not a
            ' positive code counts as a failure and exits before buttons are reset.
            If Val(TextBox1.Text) > 0 Then
                Mensaje("Registro guardado correctamente" _
                        , WinPopup1)
            Else
                Mensaje("El registro no se ha guardado" _
                        , WinPopup1)
                Exit Sub
            End If
        End If


        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modification only the caption is restored. After an insert the form reloads the
        ' record by its new code, which also gives Imprimir the code it needs.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        Imprimir()
    End Sub

    ''' <summary>
    ''' Runs only after a Yes answer; it clears the form and returns it to the idle button state
    ''' with focus on cmdNuevo.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?" _
                  , MsgBoxStyle.Question + MsgBoxStyle.YesNo _
                  , "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada" _
                    , WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 holds the code of the loaded record; an empty or zero value means nothing is
    ''' loaded, so there is nothing to delete.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        ' The date is read from the stored record (style 103 gives dd/mm/yyyy, and a NULL date
        ' gives an empty string), so a date edited on screen cannot get round the closing-date
        ' check.
        Dim FechaComprobante = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOMPROBANTE,103),'')", "PRODUCCIONDERIVADOINGRESOPRODUCTO", "CODINGRESOPROTER", Val(TextBox1.Text), EmpCodigo)
        If Not ControlFechaCierre(FechaComprobante) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual" _
                    , WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar este comprobante?" _
                  , MsgBoxStyle.Question + MsgBoxStyle.YesNo _
                  , "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then
            ' The full header and detail table are passed along with the record code; the form is
            ' cleared only when the call reports success.
            If sentIngresoDerivadoProducto.Eliminar(Val(TextBox1.Text), TextBox4.Text, UsuCodigo, EmpCodigo, TextBox8.Tag, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion) Then
                Mensaje("Registro eliminado correctamente" _
                        , WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado" _
                        , WinPopup1)
            End If
            ' Focus returns to cmdNuevo whether or not the delete worked, but only after a Yes
            ' answer.
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An empty printer name or "0" is treated as no printer set up, and the user is told the
    ''' comprobante was not printed.
    ''' </summary>
    Private Sub Imprimir()
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso" _
                    , WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea imprimir este comprobante?" _
                  , MsgBoxStyle.Question + MsgBoxStyle.YesNo _
                  , "Ingreso de Producción de Derivados") = MsgBoxResult.Yes Then
            Mensaje("Imprimiendo comprobante" _
                    , WinPopup1)

            reporte = New Reportes.impIngresoProductoDerivado
            ' The report is fed by a query over the record code in TextBox1, so it must be called
            ' only after that code is set, as Grabar does.
            reporte.SetDataSource(informe.ImpIngresoProductoDerivado(Val(TextBox1.Text), Me.canDecimalesRedondeo))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' One copy, not collated; start and end page 0 print every page.
            reporte.PrintToPrinter(1, False, 0, 0)

        End If
    End Sub

#End Region
#Region "Eventos KEY PRESS"

    ''' <summary>
    ''' Keys not in StringCadena are cleared and swallowed. Enter moves to TextBox3, and '*' (42)
    ''' opens the branch lookup, which returns its choice in the shared Campo_*_tablas values.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = 42 Then

                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A key of 0 means the lookup was closed without a choice, so the field keeps its
                ' previous values.
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label30.Text = Campo_descripcion_tablas
                End If
                ' Marks the '*' as handled so it is never typed into the field.
                e.Handled = True
            End If
        End If
        ' A cleared key is marked handled, which drops the character.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
''' <summary>
''' Same pattern as TextBox8, for the comprobante type; Enter moves on to the provider field.
''' </summary>
Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Provider lookup; its extra column pairs add name, document number and RUC to the search
    ''' grid. Enter moves to the date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    ' The label is filled by a separate query that joins trimmed surname and name,
                    ' rather than from the lookup's description.
                    Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses its own key set: digits, '/', '*', backspace, Enter and space. '*' shows the date
    ''' control's own help message instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringDia As String

        StringDia = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(StringDia, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 42 Then
                Mensaje(Fecha1.Mensaje _
                        , WinPopup1)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same comprobante-type lookup as TextBox3, but only Tag and Text are filled, since this field
    ''' has no description label.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts digits, '*', Enter and backspace. Enter with a number goes on to the quantity
    ''' fields; Enter with it empty jumps to cmdGrabar if it is enabled, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String

        cadena = "0123456789*" & vbCr & Chr(8)
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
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
            If KeyAscii = 42 Then 'si oprime "*"
                ' With no order type chosen, the search lists the provider's orders of any type
                ' and then fills TextBox7 from the chosen order. Once a type is set, the list is
                ' also limited to that type. The "Ingresado" column shows SI when detail rows
                ' already point to the order.
                If TextBox7.Text = "" Then
                    Buscar_Tabla("ORDENPRODUCCIONDERIVADO OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN ORDENPRODUCCIONDERIVADODETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO", "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))", "Buscar Orden de Producción de Pre-Mezcla para Derivados", "OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado", "", "", "", "", 0, "100")
                    If Campo_clave_tablas <> 0 Then
                        ' The order's comprobante key is read first because the next line needs it
                        ' to find the type's visible number.
                        TextBox7.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "ORDENPRODUCCIONDERIVADO", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                        TextBox7.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(TextBox7.Tag), EmpCodigo)
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONDERIVADO", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                Else
                    Buscar_Tabla("ORDENPRODUCCIONDERIVADO OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN ORDENPRODUCCIONDERIVADODETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO", "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))", "Buscar Orden de Producción de Pre-Mezcla para Derivados", "OP.CODCOMPROBANTE = " & Val(TextBox7.Tag) & " AND OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONDERIVADOINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado", "", "", "", "", 0, "100")
                    If Campo_clave_tablas <> 0 Then
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONDERIVADO", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves from the first amount to the second.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda4.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the last amount calls AgregarProduccion, so detail entry ends here from the
    ''' keyboard.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then AgregarProduccion()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

#End Region
#Region "Eventos KEY DOWN"

    ''' <summary>
    ''' The KeyDown handlers form a ring: Down goes TextBox8, TextBox3, TextBox2, Fecha1, TextBox7,
    ''' TextBox11, TxtMoneda3, TxtMoneda4 and back to TextBox8, and Up walks the same ring in
    ''' reverse.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()

        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' After the shared validation fills the branch label, the owning branch is looked up. Branch
    ''' key 5 with parent 2 gives 2; a NULL or 0 parent gives 5 itself.
    ''' </summary>
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox8.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox8.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox8.Tag

        End If
    End Sub
    ''' <summary>
    ''' Provider validation, showing the trimmed surname and name in Label19 as the lookup does.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub
End Class
End Namespace
